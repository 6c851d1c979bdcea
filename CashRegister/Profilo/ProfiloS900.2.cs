/*
 * Drives a fiscal cash register through a Floppy device object: pairing, entering the sales
 * screen, printing and cancelling receipts, loading VAT, department, header and footer settings,
 * and running X, Z, fiscal-memory and bank end-of-day reports. Each public operation first calls
 * InitLogin while isInit is false. InitLogin writes floppy.ini, creates and activates a new
 * Floppy, and then enters the sales screen. A receipt is printed as a chain of steps: close
 * leftover open documents, start a document (which yields the DocumentID that every later call
 * uses), send items, send free lines, take payments, wait for the device's paid total to match,
 * and end the document. The receiptStatus field records the last step reached, so a repeated
 * PrintReceipt can decide whether to finish or cancel the earlier document. Device failures become
 * Fail results whose text comes from GetMessage, which may also pair the device again.
 */
using System;
using System.Threading;
using System.Collections.Generic;
using System.Linq;
using System.Diagnostics;
using Newtonsoft.Json;
using Edata.Floppy;
using Edata.Floppy.DataModel;
using Edata.Floppy.Exceptions;
using IniFile;
using System.IO;
using CashRegister.Abstract;
using Extensions;


namespace CashRegister.Profilo
{
    /// <summary>
    /// Implements the register interfaces over a single Floppy instance held in kasa, with all
    /// progress kept in the private fields below. The class takes no locks of its own, because
    /// _KeyLock and _KeyUnlock return Success without touching the device.
    /// </summary>
    public class ProfiloS900 : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Device handle. _Pair replaces it with a new Floppy each time pairing runs, so every
        /// method that uses it depends on Init having run first.
        /// </summary>
        Floppy kasa;


        /// <summary>
        /// Set when pairing succeeds and cleared by GetMessage when the device demands a new pair,
        /// which makes the next public call run InitLogin again.
        /// </summary>
        bool isInit;
        /// <summary>
        /// Last receipt step reached: StartDocument, SendItem, Payment or EndReceipt, set back to
        /// None once _EndReceipt confirms payment. PrintReceipt and _HasOpenedDocumentClose read it
        /// to choose between recovery and a fresh start.
        /// </summary>
        ReceiptStatus receiptStatus;
        // True while GetMessage is pairing again, so a nested GetMessage does not start another
        // pairing.
        bool rePairRunning;

        public ProfiloS900(CashRegisterModel cashRegister) : base(cashRegister) {}

        #region pulblik

        /// <summary>
        /// Returns Success at once when already paired. Otherwise it writes floppy.ini and then
        /// pairs. isInit turns true only on a successful pair, so a failed pair is tried again on
        /// the next call.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit)
            {
                return Result<string>.Success();
            }

            _checkIniFile();
            var pair = _Pair();
            if (pair.Successful)
            {
                isInit = true;
            }
            return pair;
        }
        /// <summary>
        /// Pairs through Init and then enters the sales screen through _Login. The result is either
        /// the pairing failure or, after a successful pair, the result of entering the sales
        /// screen.
        /// </summary>
        private Result<string> InitLogin()
        {
            var init = Init();
            if (init.Successful)
            {
                isInit = true;
                return _Login();
            }
            return init;

        }


        /// <summary>
        /// Expense receipts are never sent to the device and report Success straight away.
        /// </summary>
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            if (receipt.ReceiptType.In(ReceiptType.Expense)) return Result<string>.Success();

            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            // A non-empty DocumentID means an earlier attempt already started a document on the
            // device. If that attempt reached items, payment or end, or finished with None, the
            // device's last receipt is checked. When its decoded id matches, nothing is left to
            // pay, and the total and line count agree, the old receipt is ended and closed, and
            // that result is returned instead of printing a second time.
            if (receipt.DocumentID.ExNotEmpty())
            {
                if (receiptStatus.In(ReceiptStatus.Payment, ReceiptStatus.EndReceipt, ReceiptStatus.SendItem, ReceiptStatus.None))
                {
                    Result<string> cancelPrev = null;
                    string tmpSupplierId;
                    int tmpZNumber, tmpReceiptNumber, tmpOrderNoInReceipt;
                    double tmpRcTotal, tmpBalanceToBePaid;
                    List<SoldItemEntry> tmpNSoldItemLine;
                    List<PaymentItemEntry> tmpNPaymentLine;
                    int tmpPostingId, tmpPostingStatusInEJ;
                    string tmpCardNumber; int tmpCardBankID, tmpActionCode, tmpSelectedPosNumber;

                    double tmpTotalHT, tmpTaxRate, tmpTaxAmount, tmpAmount;
                    DateTime tmpDocDate;

                    // Called with an empty id, unlike _EndReceipt, which passes the receipt's
                    // DocumentID. Of the many out values, only the supplier id, balance, total and
                    // sold lines are read below.
                    var one = kasa.bGetLastReceiptStatus(string.Empty,
                                                                        out tmpPostingId,
                                                                        out tmpPostingStatusInEJ,
                                                                        out tmpCardNumber,
                                                                        out tmpCardBankID,
                                                                        out tmpActionCode,
                                                                        out tmpSupplierId,
                                                                        out tmpSelectedPosNumber,
                                                                        out tmpZNumber,
                                                                        out tmpReceiptNumber,
                                                                        out tmpOrderNoInReceipt,
                                                                        out tmpRcTotal,
                                                                        out tmpTotalHT,
                                                                        out tmpBalanceToBePaid,
                                                                        out tmpTaxAmount,
                                                                        out tmpTaxRate,
                                                                        out tmpAmount,
                                                                        out tmpNSoldItemLine,
                                                                        out tmpNPaymentLine,
                                                                        out tmpDocDate);

                    if (one)
                    {
                        // The supplier id arrives hex encoded and is decoded before it is compared
                        // with DocumentID.
                        tmpSupplierId = Edata.CommonLibrary.Converter.strHexStringToStr(tmpSupplierId);
                        if (tmpSupplierId.ExNotEmpty() && tmpSupplierId == receipt.DocumentID && (decimal)tmpBalanceToBePaid == 0)
                        {
                            cancelPrev = _EndReceipt(receipt);
                            if (cancelPrev.Successful && !cancelPrev.IsFail)
                            {
                                cancelPrev = _CloseDocument(receipt);
                                // Example: receipt.Total is 42.50 with 3 items, and the device
                                // reports a total of 42.5 with 3 sold lines, so the closed
                                // document is returned. If the device showed only 2 lines, control
                                // falls through to CancelReceipt and the receipt is printed again.
                                if (cancelPrev.Successful && !cancelPrev.IsFail && (decimal)tmpRcTotal == receipt.Total && tmpNSoldItemLine.Count == receipt.Items.Count)
                                {
                                    return cancelPrev;
                                }
                            }
                        }
                    }
                }


                // Reached whenever recovery did not return, including when receiptStatus is
                // StartDocument. The old document is cancelled before a new one is begun.
                CancelReceipt(receipt.DocumentID);
            }
            // Cleared so that _StartDocument supplies a fresh id for this attempt.
            receipt.DocumentID = "";
            try
            {
                // The steps run in this order because every device call after _StartDocument needs
                // the DocumentID it stores on the receipt, and payments must be sent before
                // _EndReceipt compares the paid totals. Each step is handed to Execute on the
                // previous step's result.
                var result = _KeyLock()
                                            .Execute(_HasOpenedDocumentClose)
                                            .Execute(_StartDocument, receipt)
                                            .Execute(_SendItem, receipt)
                                            .Execute(_SendFrelines, receipt)
                                            .Execute(_Payment, receipt)
                                            .Execute(_EndReceipt, receipt)
                                            .Execute(_CloseDocument, receipt);
                return result;
            }
            finally
            {
                // _KeyUnlock runs even when a step throws.
                _KeyUnlock();
            }
        }


        /// <summary>
        /// Cancels by opening a new document of the receipt's type and sending its items. It then
        /// cancels that document by the id that _StartDocument wrote back into receipt.DocumentID,
        /// so any DocumentID passed in is replaced.
        /// </summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {

            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            var result = _KeyLock()
                                        .Execute(_HasOpenedDocumentClose)
                                        .Execute(_StartDocument, receipt)
                                        .Execute(_SendItem, receipt)
                                        .Execute(_KeyUnlock);

            if (result.Successful) return CancelReceipt(receipt.DocumentID);
            return result;

        }
        /// <summary>
        /// An empty id returns Success without contacting the device. Otherwise the receipt is
        /// cancelled and its document is ended through _CloseDocument.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {


            if (!documentID.ExEmpty())
            {

                string customerData; int posNOinReceipt, linesiInreceipt, paymentline;
                double totalReceiptAmountIslandFlag, fAmountPayInreceipt;

                var one = kasa.bCancelReceipt(documentID, out customerData, out posNOinReceipt, out linesiInreceipt, out paymentline, out totalReceiptAmountIslandFlag, out fAmountPayInreceipt);
                if (one)
                {
                    return _CloseDocument(new ReceiptModel() { DocumentID = documentID });

                }
                else
                {

                    // When the device refuses the cancel, the document is ended directly, and
                    // success here counts as a completed cancel. A failure is labelled
                    // _CloseDocument.
                    var two = kasa.bEndDocument(documentID, 0, out paymentline, out linesiInreceipt, out posNOinReceipt);
                    if (two) return Result<string>.Success();
                    return Result<string>.Fail("_CloseDocument\n" + GetMessage());

                }
            }
            return Result<string>.Success();
        }


        /// <summary>
        /// Enters set mode with the login id, password and supervisor password, then writes VATs,
        /// departments, receipt header and footer. Each failure appends a labelled section with the
        /// device message and the remaining steps still run. Any appended text makes the whole call
        /// fail.
        /// </summary>
        public Result<string> LoadSetting(SettingModel setting)
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            string message = "";


            if (kasa.bEnterSetMode(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword))
            {
                var vat = kasa.bSetAllVats(ProfiloMapper.Vat(setting.Vats));
                if (!vat)
                {
                    message += "\nVat(Kdv)\n" + GetMessage();
                }


                // When the VAT write fails with a device message containing " Z Raporu", ZReport
                // is run and, on success, LoadSetting starts again from the top. If ZReport fails,
                // the method goes on with the remaining settings.
                if (!vat && message.ExNotEmpty() && message.Contains(" Z Raporu") && ZReport().Successful)
                {
                    return LoadSetting(setting);
                }

                // The screen is read, then the VATs now stored on the device. Those device VATs,
                // not setting.Vats, feed the department mapping.
                ENUM_SCREEN screen = default;
                kasa.bGetScreen(ref screen);
                kasa.bGetAllVats(out List<VatEntry> outVat);


                // Set mode is entered again before writing departments, and its result is not
                // checked.
                kasa.bEnterSetMode(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword);
                if (!kasa.bSetAllDepartments(ProfiloMapper.Departman(setting.Departman, outVat)))
                {
                    message += "\nDepartment(Departman)\n" + GetMessage();
                }
                if (!kasa.bSetRecieptHeader(setting.HeaderLinesArray))
                {
                    message += "\nRecieptHeader(Fiş baslığı)\n" + GetMessage();
                }
                if (!kasa.bSetRecieptFooter(setting.FooterLinesArray))
                {
                    message += "\nRecieptFooter(Fiş alt başlık)\n" + GetMessage();
                }

                // Returns to the sales screen. Its result is ignored, so the outcome depends only
                // on the collected messages.
                _SetModeSale();
            }









            if (message.ExNotEmpty())
            {
                return Result<string>.Fail(message);
            }

            return Result<string>.Success();
        }
        #region AYAR


        /// <summary>
        /// Runs InitLogin first when the device has not been initialised yet.
        /// </summary>
        public Result<string> CashDrawerOpen()
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }
            // The device's bool is wrapped directly in a Result.
            return Result<string>.Instance(kasa.bOpenCashDrawer());
        }


        /// <summary>
        /// Enters the X screen with the login credentials and prints the report. On success it goes
        /// back to the sales screen, whose result becomes the return value. The daily memory entry,
        /// graph id and counter outputs are discarded. Each failure message names the device step
        /// that failed.
        /// </summary>
        public Result<string> XReport()
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }






            if (kasa.bEnterXScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword))
            {
                var one = kasa.bXReport(out DailyMemoryEntry DMEItemOut, out int iZGraphID, out int iZCounter);

                if (one)
                {
                    return _SetModeSale();
                }

                return Result<string>.Fail("XReport-bXReport\n" + GetMessage());
            }
            return Result<string>.Fail("XReport-bEnterXScreen\n" + GetMessage());
        }


        /// <summary>
        /// Follows the same pattern as XReport through the Z screen. LoadSetting also calls it when
        /// a VAT write fails with a Z report message.
        /// </summary>
        public Result<string> ZReport()
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword))
            {
                var one = kasa.bZReport(out DailyMemoryEntry DMEItemOut, out int iZGraphID, out int iZCounter);
                if (one)
                {
                    return _SetModeSale();
                }
                return Result<string>.Fail("XReport-bZReport\n" + GetMessage());
            }
            return Result<string>.Fail("ZReport-bEnterZScreen\n" + GetMessage());
        }

        /// <summary>
        /// Prints the fiscal memory report for a date range, entered through the Z screen, and then
        /// returns to the sales screen. The fiscal memory entries that come back are discarded.
        /// </summary>
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword))
            {
                var one = kasa.bFiscalMemoryReport(startDate, endDate, out FiscalMemoryEntry FMEItemOut, out List<FiscalMemoryZEntry> FMZEntry);

                if (one)
                {
                    return _SetModeSale();
                }
                return Result<string>.Fail("ZReportDateBetween-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            return Result<string>.Fail("ZReportDateBetween-bEnterZScreen\n" + GetMessage());
        }

        /// <summary>
        /// Uses the same flow as ZReportDateBetween, but the overload of bFiscalMemoryReport takes
        /// a start and end Z number instead of dates.
        /// </summary>
        public Result<string> ZReportNumberBetween(int starNumber, int endNumber)
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }

            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password, cashRegister.LoginModel.SupervisorPassword))
            {
                var one = kasa.bFiscalMemoryReport(starNumber, endNumber, out FiscalMemoryEntry FMEItemOut, out List<FiscalMemoryZEntry> FMZEntry);

                if (one)
                {
                    return _SetModeSale();
                }
                return Result<string>.Fail("ZReportNumberBetween-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            return Result<string>.Fail("ZReportNumberBetween-bEnterZScreen\n" + GetMessage());
        }

        /// <summary>
        /// Runs InitLogin first when the device has not been initialised yet.
        /// </summary>
        public Result<string> BankReport()
        {
            if (!isInit)
            {
                var init = InitLogin();
                if (!init.Successful)
                {
                    return Result<string>.Fail(init.Message);
                }
            }
            // The sales screen is entered first, and end of day is started only if that succeeds.
            // The first argument is 0, and the POS summary, bank count and counter outputs are
            // discarded.
            var set = _SetModeSale();

            if (set.Successful)
            {
                var one = kasa.bStartEndofDay(0, out List<PosEndOfDayInformationEntry> PEODIE, out int tmpFinancialSummaryCount, out int tmpBankCount, out int tmpPOSCounter);
                if (one)
                {
                    return Result<string>.Success();
                }
                return Result<string>.Fail("BankReport-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            return Result<string>.Fail("BankReport-_SetModeSale\n" + GetMessage());
        }
        #endregion

        #endregion

        #region Private

        /// <summary>
        /// Returns the description of the last device response. When that response demands a new
        /// pair and no pairing is already running, isInit is cleared and InitLogin runs at once.
        /// </summary>
        private string GetMessage()
        {
            var guvenlikKapakMesaj = kasa.strGetLastResponseDescription();
            if (kasa.xLastRESPONSE_CODE == ResponseMessage.RESPONSE_CODE.COMMAND_NOT_ACCEPTABLE_BECAUSE_NEW_PAIR && !rePairRunning)
            {
                isInit = false;
                rePairRunning = true;
                try
                {
                    InitLogin();
                }
                finally
                {
                    rePairRunning = false;
                }
                // Replaces the device text with a Turkish prompt telling the user to try again.
                // The operation that failed is not repeated here.
                guvenlikKapakMesaj = "Kasa ile yeniden eşleşilmesi gerekti \nYeniden Deneyiniz";
            }
            return guvenlikKapakMesaj;
        }
        /// <summary>
        /// Once true, later _HasOpenedDocumentClose calls skip the device query while receiptStatus
        /// is None. Nothing in this class sets it back to false.
        /// </summary>
        private bool _CheckHasOpenedDocumentClose { get; set; } = false;
        /// <summary>
        /// Cancels every open document the device reports before a new document starts. Example:
        /// data "X,Y" gives two CancelReceipt calls, and empty entries from stray commas are
        /// skipped. The cancel results are ignored, and Success is returned in every case.
        /// </summary>
        public Result<string> _HasOpenedDocumentClose()
        {
            if (_CheckHasOpenedDocumentClose && receiptStatus == ReceiptStatus.None)
            {
                return Result<string>.Success();
            }

            var openDocuments = _GetOpenDocument();
            _CheckHasOpenedDocumentClose = true;

            if (openDocuments.Successful && openDocuments.Data.ExNotEmpty())
            {
                foreach (var documentId in openDocuments.Data.Split(','))
                {
                    if (documentId.ExNotEmpty())
                    {
                        CancelReceipt(documentId);
                    }
                }
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// A new Floppy with default settings replaces kasa, then bActivating registers it using
        /// the register's serial number. The port mode, EJ mode and extra activation outputs are
        /// not used.
        /// </summary>
        public Result<string> _Pair()
        {
            FloppySettingsEntry FloppySettings = new FloppySettingsEntry();
            kasa = new Floppy( FloppySettings );

            var one = kasa.bActivating("PROFILO", "FLOPPY", cashRegister.SerialNumber, "1234567890123412345678901234", out string tmpVNAPortMode, out string tmpFCPortMode, out string tmpEJMode, out string tmpSCBMode, out string strActivationExtraData);
            if (one)
            {
                return Result<string>.Success();
            }
            return Result<string>.Fail("_Pair-bActivating\n" + GetMessage());

        }


        /// <summary>
        /// Makes no device call.
        /// </summary>
        public Result<string> _Ping()
        {
            return Result<string>.Success();

        }
        /// <summary>
        /// Logging in here is only entering the sales screen.
        /// </summary>
        public Result<string> _Login()
        {
            return _SetModeSale();
        }

        
        /// <summary>
        /// Both lock methods return Success without a device call.
        /// </summary>
        public Result<string> _KeyLock()
        {
            return Result<string>.Success();
        }

        public Result<string> _KeyUnlock()
        {
            return Result<string>.Success();
        }




        /// <summary>
        /// Lists only documents whose iDocumentState is 2, decoding each GUID from hex and joining
        /// them with commas. A failed query and an empty list both give a successful result with
        /// null data. If no document has state 2, the data is an empty string.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            if (kasa.bGetAllOpenDocuments(out List<DocumentEntry> outDoc) && outDoc.Count > 0)
            {
                List<string> outResult = new List<string>();
                foreach (var x in outDoc)
                {
                    if (x.iDocumentState == 2)
                    {
                        outResult.Add(Edata.CommonLibrary.Converter.strHexStringToStr(x.strDocumentGUID));
                    }
                }
                var r = string.Join(",", outResult);
                return Result<string>.Instance(true, "", r);
            }

            return Result<string>.Instance(true, "", null);

        }


        /// <summary>
        /// Polls the device's status for this receipt until TimeOutMilliseconds elapse, comparing
        /// the device's paid total with receipt.Total. On a match it copies the Z and receipt
        /// numbers and the device's payment lines back into the receipt.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            receiptStatus = ReceiptStatus.EndReceipt;

            bool r = false;
            string mesaj = "";

            Stopwatch stopWatch = new Stopwatch();
            stopWatch.Start();
            receipt.ChangeWaitingMessage?.Invoke("Fiş durumu kasadan kotrol ediliyor");
            int checkCount = 0;
            while (stopWatch.ElapsedMilliseconds <= receipt.TimeOutMilliseconds)
            {
                //kasa.xLastRESPONSE_CODE:22 pos reset atması gerekiyor

                var one = kasa.bGetLastReceiptStatus(receipt.DocumentID, out int tmpPostingId, out int tmpPostingStatusInEJ, out string tmpCardNumber, out int tmpCardBankID, out int tmpActionCode, out string tmpSupplierId, out int tmpSelectedPosNumber, out int tmpZNumber, out int tmpReceiptNumber, out int tmpOrderNoInReceipt, out double tmpRcTotal, out double tmpTotalHT, out double tmpBalanceToBePaid, out double tmpTaxAmount, out double tmpTaxRate, out double tmpAmount, out List<SoldItemEntry> tmpNSoldItemLine, out List<PaymentItemEntry> tmpNPaymentLine, out DateTime tmpDocDate);
                if (one)
                {
                    // The payment lines are summed as decimal and compared exactly with
                    // receipt.Total.
                    decimal payedTotal = 0;
                    tmpNPaymentLine.ForEach(x => payedTotal += (decimal)x.decPaymentAmount);
                    if (payedTotal != receipt.Total)
                    {
                        mesaj = "FİŞ toplamı ile TAHSİLAT toplamı eşit değil\nKasa fişi ile Pos ekranını karşılaştırınız";
                        // A mismatch retries at once without the one-second sleep. checkCount goes
                        // 0, 1, 2, 3 on the first four mismatches, and the fifth mismatch returns
                        // this failure.
                        if (checkCount > 3)
                        {
                            return Result<string>.Fail(mesaj);
                        }
                        checkCount++;
                        continue;
                    }
                    else
                    {
                        receipt.ZNumber = tmpZNumber;
                        receipt.ReceiptNumber = tmpReceiptNumber;
                        if (tmpNPaymentLine.Count > 0)
                        {
                            if (receipt.Total == payedTotal)
                            {
                                List<PaymentItem> payments = new List<PaymentItem>();
                                foreach (var x in tmpNPaymentLine)
                                {

                                    PaymentItem payment = new PaymentItem()
                                    {
                                        Amount = (decimal)x.decPaymentAmount,
                                        PaymentType = ProfiloMapper.GetPaymentType(x.enumPaymentType),
                                        BankId = x.iPOSAcquirerBank
                                    };

                                    // Device payment lines carry no reference fields, so these are
                                    // copied from the first original payment with the same type
                                    // and amount. Two equal cash payments of 10 both receive the
                                    // first one's reference.
                                    var oldPayment = receipt.Payments.FirstOrDefault(p => p.PaymentType == payment.PaymentType && p.Amount == payment.Amount);
                                    if (oldPayment != null)
                                    {
                                        payment.ReferansId = oldPayment.ReferansId;
                                        payment.ReferansName = oldPayment.ReferansName;
                                    }


                                    payments.Add(payment);
                                }

                                // The payment list is replaced by the device's view, and status
                                // None marks the receipt as finished.
                                receipt.Payments = payments;
                                receiptStatus = ReceiptStatus.None;
                                return Result<string>.Instance(true, "");
                            }
                            else
                            {
                                return Result<string>.Instance(false, "_EndReceipt-bGetLastReceiptStatus-Eksik tahsilat var");
                            }
                        }
                        else
                        {
                            // The totals match but the device lists no payments, for example with
                            // a total of 0. The message is kept and polling goes on until the
                            // timeout.
                            r = false;
                            mesaj = "Not fount payment";
                        }
                    }
                }

                // Waits one second after a failed read or an empty payment list before polling
                // again.
                Thread.Sleep(1000);
            }
            stopWatch.Stop();


            // After the timeout r is still false, and the message is the last "not found" text, or
            // empty if the device never answered.
            return Result<string>.Instance(r, mesaj);
        }
        /// <summary>
        /// Sends each payment with bPayment in the order left by Sort. The previous receiptStatus
        /// is kept so a cashier's refusal can restore it. The empty loyaltyOrder list is passed on
        /// every call.
        /// </summary>
        public Result<string> _Payment(ReceiptModel receipt)
        {
            var oldReceiptStatus = receiptStatus;
            receiptStatus = ReceiptStatus.Payment;
            List<OrderEntry> loyaltyOrder = new List<OrderEntry>();

            //Önce Cash Ödemeler yapılması gerekiyor. Banka uygulamasından sonra pos yanıt vermiyor.
            receipt.Payments.Sort();

            foreach (var x in receipt.Payments)
            {
                // Each payment runs in its own loop so a bank failure can resend the same payment,
                // possibly as cash. The break at the end moves on to the next payment.
                while (true)
                {
                    // Card and food card payments need the matching app flag on the register
                    // model. Without it the step fails before this payment is sent, while earlier
                    // payments have already gone to the device.
                    if (x.PaymentType == PaymentType.CreditCard && !cashRegister.HasBankApp)
                    {
                        if (!cashRegister.HasBankApp)
                        {
                            return Result<string>.Fail(Constants.HasNotBankApp);
                        }
                    }
                    if (x.PaymentType == PaymentType.FoodCard && !cashRegister.HasFoodCardApp)
                    {
                        return Result<string>.Fail(Constants.HasNotFoodCardApp);
                    }

                    var one = kasa.bPayment(receipt.DocumentID, ProfiloMapper.GetPaymentType(x.PaymentType), (double)x.Amount, 0, 0, loyaltyOrder, out int tmpOrderNoInReceipt, out int tmpPostingId, out int tmpPostingStatusInEJ, out double tmpTotalDue, out double tmpPaidAmount, out double tmpChange);
                    if (one)
                    {
                        if (one && x.PaymentType == PaymentType.CreditCard)
                        {
                            receipt.ChangeWaitingMessage?.Invoke("Banka işleminin sonucu bekleniyor");

                            bool tryAgain = false;
                            Stopwatch stopWatch = new Stopwatch();
                            stopWatch.Start();
                            // Polls the card status every 500 ms until it succeeds, fails with a
                            // response code other than 172, or the time runs out. Code 172 keeps
                            // polling. When time runs out, the loop ends and the next payment is
                            // sent.
                            while (stopWatch.ElapsedMilliseconds <= receipt.TimeOutMilliseconds)
                            {
                                var two = kasa.bCreditPaymentStatus(receipt.DocumentID, out tmpPostingStatusInEJ, out tmpPostingId, out tmpOrderNoInReceipt, out tmpChange, out tmpPaidAmount, out double tmpAlreadyPayedAmount, out string tmpCardNumber, out int tmpPosNumber, out int tmpCardBankID, out string tmpErrorMessage, out int tmpActionCode, out int ErrorCode, out int tmpStatus, out string DisplayMessage, out string tmpMerchantNumber, out string tmpTerminalNumber, out int tmpAmountPointPurchased);
                                if (two)
                                {
                                    break;
                                }
                                else if ((int)kasa.xLastRESPONSE_CODE != 172)
                                {
                                    // A merchant number other than "00" hands the choice to
                                    // receipt.TryAgainBank. Again resends the payment, and Cash
                                    // turns this payment into cash and resends it. Any other
                                    // answer restores the status and fails. Merchant "00" fails at
                                    // once with the device message.
                                    if (tmpMerchantNumber.Trim() != "00" && x.PaymentType == PaymentType.CreditCard)
                                    {
                                        var tryAgainBank = receipt.TryAgainBank();
                                        if(tryAgainBank == BankErrorRefreshType.Again)
                                        {
                                            tryAgain = true;
                                            break;
                                        }
                                        else if (tryAgainBank == BankErrorRefreshType.Cash)
                                        {
                                            x.PaymentType = PaymentType.Cash;
                                            tryAgain = true;
                                            break;
                                        }
                                        else
                                        {
                                            receiptStatus = oldReceiptStatus;
                                            return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                                        }
                                    }
                                    else
                                    {
                                        return Result<string>.Fail("_Payment-bCreditPaymentStatus" + GetMessage());
                                    }
                                }
                                Thread.Sleep(500);

                            }
                            if (tryAgain)
                            {
                                continue;
                            }
                            stopWatch.Stop();
                        }


                    }
                    else
                    {
                        return Result<string>.Fail("_Payment-bPayment" + GetMessage());
                    }
                    break;
                }
            }

            return Result<string>.Instance(true, "");
        }


        /// <summary>
        /// Sends all items in one batch, together with the receipt-level SubDiscountTotal. The
        /// batch can succeed while single lines are rejected, so ReturnEntry is scanned for the
        /// first non-zero code. That code is reported with size markup for display.
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            receiptStatus = ReceiptStatus.SendItem;

            var items = _getItems(receipt);
            var one = kasa.bSaleBatchItems(receipt.DocumentID, items, (double)receipt.SubDiscountTotal, 0, out int tmpOrderNoInReceipt, out int tmpZNumber, out int tmpReceiptNumber, out double tmpTotal, out double tmpBalance, out List<ResponseMessageEntry> ReturnEntry);
            if (!one)
            {
                return Result<string>.Fail("_SendItem-bSaleBatchItems" + GetMessage());
            }

            var errorItem = ReturnEntry.FirstOrDefault(x => x.iResponseCode != 0);
            if (errorItem != null)
            {
                return Result<string>.Fail("_SendItem-bSaleBatchItems-errorLine\n Code :<size=25>" + errorItem.iResponseCode + "</size>\nMessage" + errorItem.strResponseMessage);
            }

            return Result<string>.Instance(one);
        }


        /// <summary>
        /// Maps each item through ProfiloMapper.GetItem and skips null results, but i still counts
        /// skipped items so the suffix follows item position. Example: barcode "869" on items 1 and
        /// 2 becomes "8691" and "8692".
        /// </summary>
        private List<SoldItemEntry> _getItems(ReceiptModel receipt)
        {
            List<SoldItemEntry> entry = new List<SoldItemEntry>();

            int i = 0;
            foreach (var receiptItem in receipt.Items)
            {
                i++;
                var item = ProfiloMapper.GetItem(receiptItem, cashRegister);
                if (item != null)
                {
                    item.strBarcode = receiptItem.Barcode + i;//barcode aynı gelirse prilo fiş bazında hta gösteriyor.
                    entry.Add(item);
                }
            }

            return entry;
        }

        /// <summary>
        /// Sends each note as a free line. Device results are ignored and the step always succeeds.
        /// </summary>
        private Result<string> _SendFrelines(ReceiptModel receipt)
        {
            foreach (var x in receipt.Notes)
            {
                kasa.bFiscalReceiptFreeLine(receipt.DocumentID, x);
            }
            return Result<string>.Instance(true, "");
        }
        /// <summary>
        /// Maps ReceiptType to a document type and a sub-document type and passes the invoice and
        /// customer fields. The returned id is stored on the receipt and reported through
        /// ReceiptDocumentNumberSet before status becomes StartDocument.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receiptModel)
        {

            var tmpDocumentType = ProfiloMapper.GetDocumentType(receiptModel.ReceiptType);
            var tmpSubDocumentType = ProfiloMapper.GetSubDocumentType(receiptModel.ReceiptType);
            var one = kasa.bStartDocument(tmpDocumentType, tmpSubDocumentType, receiptModel.TCKN, receiptModel.VKN, receiptModel.InvoiceSerialCode, receiptModel.InvoiceSerialNumber, receiptModel.DatetimeInvoice, receiptModel.CompanyName, receiptModel.TelephoneNumber, receiptModel.ComissionPrice, receiptModel.InvoicePrice, out string strDocID, out int tmpPosReceiptNumber, out int tmpNoReceiptTotal, out int tmpReceiptCounter);


            if (one)
            {
                receiptModel.DocumentID = strDocID;
                receiptModel.ReceiptDocumentNumberSet?.Invoke(strDocID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            return Result<string>.Fail("_StartDocument\n" + GetMessage());
        }
        /// <summary>
        /// Ends the document named by receipt.DocumentID. The returned numbers are not used.
        /// </summary>
        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            receipt.ChangeWaitingMessage?.Invoke("Kasadaki fiş kapatılıyor");
            var one = kasa.bEndDocument(receipt.DocumentID, 0, out int tmpArrayServiceIndices, out int tmpReceiptNumber, out int tmpZNumber);
            if (one)
            {
                return Result<string>.Success();
            }
            return Result<string>.Fail("_CloseDocument\n" + GetMessage());
        }


        /// <summary>
        /// Enters the sales screen with the login id and password, without the supervisor password.
        /// Login and every report finish through this method.
        /// </summary>
        public Result<string> _SetModeSale()
        {
            if (kasa.bEnterSalesScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password))
            {
                return Result<string>.Success();
            }
            return Result<string>.Fail("_SetModeSale\n" + GetMessage());
        }
        #endregion

        #region Eklenen 
        /// <summary>
        /// Makes no device call and returns Success.
        /// </summary>
        public Result<string> ZEndReportcopy()
        {
            return Result<string>.Success();
        }
        #endregion


        /// <summary>
        /// Prepares floppy.ini in the app folder. First-time keys and certificate swaps are written
        /// only when the file is missing, while connection keys are rewritten on every call.
        /// </summary>
        private void _checkIniFile()
        {

            using (var ini = new Ini(cashRegister.AppFolder, "floppy.ini"))
            {
                // This first-time setup runs only if floppy.ini is absent when the check is made.
                if (!File.Exists(Path.Combine(cashRegister.AppFolder, "floppy.ini")))
                {
                    ini.WriteString("Info", "FloppyUseEncryption", "True");
                    ini.WriteString("Info", "GMPVersion", "3");
                    ini.WriteString("Info", "FiscalDeviceBrand", "Profilo PAX");

                    // When a file with the P- prefix exists, the current unprefixed file moves to
                    // a V- name by copy and delete, and the P- file takes the unprefixed name.
                    // File.Copy without overwrite throws IOException if the V- file is already
                    // there.
                    if (File.Exists(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt")))
                    {

                        if (File.Exists(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt")))
                        {
                            File.Copy(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt"), Path.Combine(cashRegister.AppFolder, "V-Kurumsal-s1.crt"));
                            File.Delete(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt"));
                        }
                        File.Copy(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt"), Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt"));
                        File.Delete(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt"));
                    }
                    if (File.Exists(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer")))
                    {
                        if (File.Exists(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer")))
                        {
                            File.Copy(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer"), Path.Combine(cashRegister.AppFolder, "V-OKC-S1.cer"));
                            File.Delete(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer"));
                        }
                        File.Copy(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer"), Path.Combine(cashRegister.AppFolder, "OKC-S1.cer"));
                        File.Delete(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer"));
                    }
                }

                // These keys are written each time so the serial number, connection type, IP and
                // port follow the current register model. Serial connections also get a COM port
                // key, so Port 3 becomes "COM3". The PORT key is always 8888.
                ini.WriteString("Info", "FiscalCodeAndNumber", cashRegister.SerialNumber);
                ini.WriteString("Info", "CommunicationType", cashRegister.ConnectionType == ConnectionTypes.TcpIp ? "ETHERNET" : "SERIAL");
                if (cashRegister.ConnectionType == ConnectionTypes.Serial)
                {
                    ini.WriteString("Info", "FiscalModuleComPort", "COM" + cashRegister.Port);
                }
                ini.WriteString("Info", "Ip", cashRegister.Ip);
                ini.WriteString("Info", "PORT", "8888");
            }
        }
    }
}
