/*
 * Drives a fiscal cash register through the Edata.Floppy library. Init writes floppy.ini, pairs
 * with the device once and marks the instance as initialised. Every public operation that checks
 * isInit first runs InitLogin, which also enters the sales screen. PrintReceipt chains its steps
 * through Execute in a fixed order: sweep leftover open documents, start a document, send items in
 * one batch, print notes, take payments, verify payments against the device, then end the
 * document. The kasa, isInit, receiptStatus and _CheckHasOpenedDocumentClose fields are shared by
 * all these steps, and receiptStatus decides whether an earlier receipt can be finished or must be
 * cancelled. Reports enter the X or Z screen with supervisor credentials and return to the sales
 * screen afterwards.
 */
using CashRegister.Abstract;
using Edata.CommonLibrary;
using Edata.Floppy;
using Edata.Floppy.DataModel;
using Extensions;
using IniFile;
using Microsoft.Win32;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;

namespace CashRegister.Profilo
{
    /// <summary>
    /// One instance holds one device session, so its fields carry state between calls and the
    /// methods are not meant to run concurrently.
    /// </summary>
    public class ProfiloS900: ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Device handle, created anew by every _Pair call.
        /// </summary>
        private Floppy kasa = null;
        /// <summary>
        /// Set only after pairing succeeds. GetMessage clears it when the device reports a missing
        /// folder structure, and the next guarded call then pairs again.
        /// </summary>
        private bool isInit = false;
        /// <summary>
        /// Records the last receipt stage reached. _EndReceipt resets it to None on success, so any
        /// other value means the previous receipt did not finish.
        /// </summary>
        private ReceiptStatus receiptStatus = ReceiptStatus.None;
        /// <summary>
        /// Once the open-document sweep has run, later sweeps are skipped while receiptStatus is
        /// None.
        /// </summary>
        private bool _CheckHasOpenedDocumentClose { get; set; } = false;
        /// <summary>
        /// True while GetMessage is pairing again, so a nested GetMessage does not start another
        /// pairing.
        /// </summary>
        private bool _rePairRunning = false;
        public ProfiloS900(CashRegisterModel cashRegister):base(cashRegister)
        {
           
        }
        /// <summary>
        /// Returns at once when already initialised. KeyLock always succeeds, so the result is the
        /// pairing result.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit)
                return Result<string>.Success();
            // The ini file is written before pairing, and again on every uninitialised Init, so
            // changes to serial number, connection type or IP are picked up on re-pairing.
            _checkIniFile();
            var result = _Pair()
            .Execute(KeyLock);
            if (result.Successful)
                isInit = true;
            return result;
        }

        /// <summary>
        /// Used by the public operations so that, after pairing, the device is also switched to the
        /// sales screen, which _Login does.
        /// </summary>
        private Result<string> InitLogin()
        {
            var result = Init();
            if (result.Successful)
            {
                isInit = true;
                return _Login();
            }
            else
                return result;
        }
        /// <summary>
        /// A receipt that arrives with a DocumentID is treated as a retry of an earlier attempt:
        /// the device's last receipt is checked and, if it matches, finished instead of printed
        /// again. Otherwise the old document is cancelled and a fresh one is printed.
        /// </summary>
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            // Expense receipts are never sent to the device and always report success.
            if (receipt.ReceiptType.In(ReceiptType.Expense))
                return Result<string>.Success();
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (receipt.DocumentID.ExNotEmpty())
            {
                // StartDocument is not in this list, so a receipt that only got as far as starting
                // its document is always cancelled and reprinted.
                if (this.receiptStatus.In(ReceiptStatus.Payment
                    , ReceiptStatus.EndReceipt
                    , ReceiptStatus.SendItem
                    , ReceiptStatus.None))
                {
                    Result<string> result = null;
                    // The empty document ID asks for the device's last receipt, whichever document
                    // it was.
                    if (kasa.bGetLastReceiptStatus(""
                   , out int documentState
                   , out int receiptType
                   , out string documentID
                   , out int cardBankId
                   , out int actionCode
                   , out string receiptContent
                   , out int selectedPosNumber
                   , out int zNumber
                   , out int receiptNumber
                   , out int orderNoInReceipt
                   , out double totalReceiptAmount
                   , out double forGibLloydRegistirationMoneyVat
                   , out double diiigerLloydRegistirationMoneyVat
                   , out double totalCash
                   , out double totalCheck
                   , out double totalCrdit
                   , out List<SoldItemEntry> soldItems
                   , out List<PaymentItemEntry> paymentItemEntries
                   , out DateTime lastReceiptDateTime))
                    {
                        // The device returns the receipt content hex-encoded. It is decoded before
                        // being compared with the stored DocumentID.
                        receiptContent = Edata.CommonLibrary.Converter.strHexStringToStr(receiptContent);
                        // The old receipt is resumed only when the device's last receipt carries
                        // this DocumentID and diiigerLloydRegistirationMoneyVat is zero.
                        if (receiptContent.ExNotEmpty()
                                && receiptContent == receipt.DocumentID
                                && (decimal)diiigerLloydRegistirationMoneyVat == decimal.Zero
                                )
                        {
                            result = _EndReceipt(receipt);
                            if (result.Successful && !result.IsFail)
                            {
                                result = _CloseDocument(receipt);
                                // The resumed receipt counts as printed only if the device total
                                // and item count also match the model. For example, a model with 3
                                // items against 2 sold items on the device falls through to
                                // cancellation.
                                if (result.Successful && !result.IsFail
                                    && (decimal)totalReceiptAmount == receipt.Total
                                    && soldItems.Count == receipt.Items.Count)
                                    return result;
                            }
                        }
                    }
                }
                // Reached on any mismatch or failed step of the resume path.
                CancelReceipt(receipt.DocumentID);
            }
            // Cleared so the new document takes its ID from _StartDocument, and so a failure
            // before that step leaves no stale ID behind.
            receipt.DocumentID = "";
            try
            {
                // The order matters: _StartDocument sets receipt.DocumentID, and every later step
                // addresses the device by that ID.
                return this._HasOpenedDocumentClose()
                 .Execute(_StartDocument, receipt)
                 .Execute(_SendItem, receipt)
                 .Execute(_SendFrelines, receipt)
                 .Execute(_Payment, receipt)
                 .Execute(_EndReceipt, receipt)
                 .Execute(_CloseDocument, receipt)
                 ;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        /// <summary>
        /// Prints a voided receipt by starting a document, sending the items and then cancelling it
        /// by its new DocumentID.
        /// </summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            var result = _HasOpenedDocumentClose()
            .Execute(_StartDocument, receipt)
            .Execute(_SendItem, receipt);
            // If start or item sending fails, no cancel is sent here. receiptStatus is then
            // StartDocument or SendItem, which makes the next _HasOpenedDocumentClose sweep run
            // and cancel the leftover document.
            if (result.Successful)
            {
                return CancelReceipt(receipt.DocumentID);
            }
            else
            {
                return result;
            }
        }

        /// <summary>
        /// An empty ID succeeds without touching the device. When the device cancel fails, ending
        /// the document directly is tried instead, and success of either counts as success.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {
            if (documentID.ExNotEmpty())
            {
                var res = kasa.bCancelReceipt(documentID
                , out string retData
                , out int documentState
                , out int zNumber
                , out int receiptNumber
                , out double totalReceiptAmount
                , out double totalTax);
                if (res)
                {
                    return this._CloseDocument(new ReceiptModel { DocumentID = documentID });
                }
                else
                {
                    if (kasa.bEndDocument(documentID, 0
                        , out receiptNumber
                        , out zNumber
                        , out documentState))
                    {
                        return Result<string>.Success();
                    }
                    else
                        return Result<string>.Fail($"_CloseDocument\n" + GetMessage());
                }
            }
            return Result<string>.Success();
        }
        /// <summary>
        /// Loads VAT rates, departments, header and footer in supervisor set mode. Each failure
        /// appends a labelled line to modes, and a non-empty modes turns the whole call into a
        /// failure listing every step that failed.
        /// </summary>
        public Result<string> LoadSetting(SettingModel setting)
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            var modes = "";
            if (kasa.bEnterSetMode(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword))
            {
                var result = kasa.bSetAllVats(ProfiloMapper.Vat(setting.Vats));
                if (!result)
                    modes += $"\nVat(Kdv)\n" + GetMessage();
                // When the VAT update fails and the device message mentions a Z report, a Z report
                // is printed and the whole load is retried from the start.
                if (!result && modes.ExNotEmpty())
                {
                    if (modes.Contains(" Z Raporu"))
                    {
                        if (this.ZReport().Successful)
                        {
                            return LoadSetting(setting);
                        }
                    }
                }
                Edata.Floppy.DataModel.ENUM_SCREEN screen = default;
                List<VatEntry> Vats = null;
                kasa.bGetScreen(ref screen);
                // Reads the VAT table back from the device so that department mapping uses the
                // device's own VAT entries rather than the requested ones.
                kasa.bGetAllVats(ref Vats);
                // Set mode is entered again before the department update. Its result is not
                // checked, so a failure here shows up through the department step's message.
                kasa.bEnterSetMode(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword);
                result = kasa.bSetAllDepartments(ProfiloMapper.Departman(setting.Departman, Vats));
                if (!result)
                    modes += $"\nDepartment(Departman)\n" + GetMessage();
                result = kasa.bSetRecieptHeader(setting.HeaderLinesArray);
                if (!result)
                    modes += $"\nRecieptHeader(Fiş baslığı)\n" + GetMessage();
                result = kasa.bSetRecieptFooter(setting.FooterLinesArray);
                if (!result)
                    modes += $"\nRecieptFooter(Fiş alt başlık)\n" + GetMessage();
                // Returns the device to the sales screen. Its result does not affect the returned
                // Result.
                this._SetModeSale();
            }
            if (modes.ExNotEmpty())
                return Result<string>.Fail(modes);
            return Result<string>.Success();
        }
        /// <summary>
        /// Initialises first when needed and maps the device's boolean straight to a Result.
        /// </summary>
        public Result<string> CashDrawerOpen()
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            var result = kasa.bOpenCashDrawer();
            return Result<string>.Instance(result);
        }
        /// <summary>
        /// The X report data returned by the device is discarded. On success the result is that of
        /// switching back to the sales screen, so a report that printed can still return a failure.
        /// </summary>
        public Result<string> XReport()
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (kasa.bEnterXScreen(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword))
            {

                if (kasa.bXReport(out DailyMemoryEntry dailyMemoryEntry
                    , out int @as
                    , out int closed))
                {
                    return this._SetModeSale();
                }
                else
                    return Result<string>.Fail("XReport-bXReport\n" + GetMessage());
            }
            else
                return Result<string>.Fail("XReport-bEnterXScreen\n" + GetMessage());
        }
        /// <summary>
        /// Follows the same flow as XReport but prints the Z report. LoadSetting also calls it when
        /// a VAT change needs a Z report first.
        /// </summary>
        public Result<string> ZReport()
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword))
            {

                if (kasa.bZReport(out DailyMemoryEntry dailyMemoryEntry
                    , out int @as
                    , out int closed))
                {
                     return this._SetModeSale();
                }
                else
                    return Result<string>.Fail("XReport-bZReport\n" + GetMessage());
            }
            else
                return Result<string>.Fail("ZReport-bEnterZScreen\n" + GetMessage());
          
        }

        /// <summary>
        /// Prints a fiscal memory report for a date range from the Z screen. The report entries
        /// returned by the device are discarded.
        /// </summary>
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword))
            {

                if (kasa.bFiscalMemoryReport(startDate, endDate
                    , out FiscalMemoryEntry memoryReport
                    , out List<FiscalMemoryZEntry> lstMemoryDay))
                {
                    return this._SetModeSale();
                }
                else
                    return Result<string>.Fail("ZReportDateBetween-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            else
                return Result<string>.Fail("ZReportDateBetween-bEnterZScreen\n" + GetMessage());
        }
        /// <summary>
        /// The integer overload of bFiscalMemoryReport selects by Z number range instead of dates.
        /// Otherwise the flow is the same as ZReportDateBetween.
        /// </summary>
        public Result<string> ZReportNumberBetween(int starNumber, int endNumber)
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (kasa.bEnterZScreen(cashRegister.LoginModel.Id
                , cashRegister.LoginModel.Password
                , cashRegister.LoginModel.SupervisorPassword))
            {

                if (kasa.bFiscalMemoryReport(starNumber, endNumber
                    , out FiscalMemoryEntry memoryReport
                    , out List<FiscalMemoryZEntry> lstMemoryDay))
                {
                    return this._SetModeSale();
                }
                else
                    return Result<string>.Fail("ZReportNumberBetween-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            else
                return Result<string>.Fail("ZReportNumberBetween-bEnterZScreen\n" + GetMessage());
        }
        /// <summary>
        /// Runs the bank end-of-day through the device after entering the sales screen, initialising
        /// first when needed. The per-bank responses are discarded.
        /// </summary>
        public Result<string> BankReport()
        {
            if (!isInit)
            {
                var resultInit = InitLogin();
                if (!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            if (_SetModeSale().Successful)
            {
                if (kasa.bStartEndofDay(0, out List<PosEndOfDayInformationEntry> response
                , out int zNumber
                , out int receiptNumber
                , out int documentState))
                {
                    return Result<string>.Success();
                }
                else
                    return Result<string>.Fail("BankReport-bFiscalMemorySummaryReport\n" + GetMessage());
            }
            else
                return Result<string>.Fail("BankReport-_SetModeSale\n" + GetMessage());
        }
        /// <summary>
        /// Always creates a new Floppy with default settings, replacing any earlier handle. It then
        /// activates pairing with fixed brand and model strings, the register's serial number and a
        /// fixed key string.
        /// </summary>
        public Result<string> _Pair()
        {
            var settings = new FloppySettingsEntry();
            kasa = new Floppy(settings);
            var res = kasa.bActivating("PROFILO"
             , "FLOPPY"
             , cashRegister.SerialNumber
             , "1234567890123412345678901234"
             , out string deviceID
             , out string fiscalModuleID
             , out string signature
             , out string signedFiscalModuleIDOut
             , out string retData);
            if (res)
            {
                return Result<string>.Success();
            }
            return Result<string>.Fail("_Pair-bActivating\n" + GetMessage());
        }
        /// <summary>
        /// Yapmaya gerek kalmadı
        /// </summary>
        public Result<string> _Ping()
        {
            return Result<string>.Success();
        }
        /// <summary>
        /// Logging in means entering the sales screen with the cashier Id and Password. The
        /// supervisor password is not needed here.
        /// </summary>
        public Result<string> _Login()
        {
            return _SetModeSale();
        }
        /// <summary>
        /// KeyLock and KeyUnlock make no device call. Init ends its chain with KeyLock, which
        /// therefore never changes Init's result.
        /// </summary>
        public Result<string> KeyLock()
        {
            return Result<string>.Success();
        }
        public Result<string> KeyUnlock()
        {
            return Result<string>.Success();
        }
        /// <summary>
        /// Collects the decoded GUIDs of open documents whose iDocumentState is 2 and joins them
        /// with commas into Data. For example, two such documents give "a,b". A failed query or no
        /// match still returns success, with empty or no data, which _HasOpenedDocumentClose treats
        /// as nothing to cancel.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            bool res = kasa.bGetAllOpenDocuments(out List<DocumentEntry> openDocument);
            if (res)
            {
                if (openDocument.Count > 0)
                {
                    var result = new List<string>();
                    foreach (var item in openDocument)
                    {
                        if (item.iDocumentState == 2)
                        {
                            result.Add(Converter.strHexStringToStr(item.strDocumentGUID));
                        }
                    }
                    var resultStr = string.Join(",", result);
                    return Result<string>.Instance(true, data: resultStr);
                }
            }
            return Result<string>.Instance(true);
        }
        /// <summary>
        /// Polls the device's receipt status once a second until receipt.TimeOutMilliseconds
        /// passes. Success comes only when the device's payments add up to receipt.Total;
        /// receipt.Payments is then rebuilt from what the device actually recorded.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            receiptStatus = ReceiptStatus.EndReceipt;
            bool success = false;
            var message = "";
            var sw = new Stopwatch();
            sw.Start();
            receipt.ChangeWaitingMessage?.Invoke($"Fiş durumu kasadan kotrol ediliyor");
            var msgCounter = 0;
            // On timeout the loop ends and the last message is returned with success false. If the
            // device query never succeeded, that message is empty.
            while (!(sw.ElapsedMilliseconds > receipt.TimeOutMilliseconds))
            {
                if (kasa.bGetLastReceiptStatus(receipt.DocumentID
                , out int documentState
                , out int receiptType
                , out string documentID
                , out int cardBankId
                , out int actionCode
                , out string receiptContent
                , out int selectedPosNumber
                , out int zNumber
                , out int receiptNumber
                , out int orderNoInReceipt
                , out double totalReceiptAmount
                , out double forGibLloydRegistirationMoneyVat
                , out double diiigerLloydRegistirationMoneyVat
                , out double totalCash
                , out double totalCheck
                , out double totalCrdit
                , out List<SoldItemEntry> soldItems
                , out List<PaymentItemEntry> paymentItemEntries
                , out DateTime lastReceiptDateTime))
                {
                    // Each double amount is converted to decimal before summing. For example,
                    // 50.00 cash and 25.50 card give 75.50, which must equal receipt.Total
                    // exactly.
                    var payedTotal = 0m;
                    paymentItemEntries.ForEach(x =>
                    {
                        payedTotal += (decimal)x.decPaymentAmount;
                    });
                    if (payedTotal != receipt.Total)
                    {
                        message = "FİŞ toplamı ile TAHSİLAT toplamı eşit değil\nKasa fişi ile Pos ekranını karşılaştırınız";
                        // Mismatches with msgCounter at 0 to 3 retry, and the fifth mismatch
                        // fails. Because continue skips the one-second sleep, these re-reads
                        // happen back to back.
                        if (msgCounter > 3)
                        {
                            return Result<string>.Fail(message);
                        }
                        msgCounter++;
                        continue;
                    }
                    receipt.ZNumber = zNumber;
                    receipt.ReceiptNumber = receiptNumber;
                    if (paymentItemEntries.Count > 0)
                    {
                        if (receipt.Total == payedTotal)
                        {
                            var paymentsList = new List<PaymentItem>();
                            foreach (var item in paymentItemEntries)
                            {
                                var payment = new PaymentItem
                                {
                                    Amount = (decimal)item.decPaymentAmount,
                                    PaymentType = ProfiloMapper.GetPaymentType(item.enumPaymentType),
                                    BankId = item.iPOSAcquirerBank
                                };
                                // Referans fields from the caller's payment with the same type and
                                // amount are carried over, because the device entries do not
                                // include them.
                                var beforePayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType
                                    && x.Amount == payment.Amount);
                                if (beforePayment != null)
                                {
                                    payment.ReferansId = beforePayment.ReferansId;
                                    payment.ReferansName = beforePayment.ReferansName;
                                }
                                paymentsList.Add(payment);
                            }
                            receipt.Payments = paymentsList;
                            // Resetting to None marks the receipt as finished for PrintReceipt's
                            // retry logic and lets _HasOpenedDocumentClose skip its next sweep.
                            receiptStatus = ReceiptStatus.None;
                            return Result<string>.Instance(true);
                        }
                        return Result<string>.Instance(false, "_EndReceipt-bGetLastReceiptStatus-Eksik tahsilat var");
                    }
                    else
                    {
                        // No payment entries with a matching zero total lands here. The loop then
                        // sleeps and asks again until the timeout.
                        success = false;
                        message = "Not fount payment";
                    }
                }
                Thread.Sleep(1000);
            }
            sw.Stop();
            return Result<string>.Instance(success, message);
        }

        /// <summary>
        /// Sends each payment to the device in sorted order. Card payments are then polled for the
        /// bank result, and the cashier may retry at the bank, switch to cash or give up.
        /// </summary>
        public Result<string> _Payment(ReceiptModel receipt)
        {
            // Kept so that a cashier who gives up restores the stage from before payment rather
            // than leaving Payment recorded.
            var beforeStatus = receiptStatus;
            receiptStatus = ReceiptStatus.Payment;
            var tahsilatlar = new List<OrderEntry>();
            // Sorts receipt.Payments in place, so the caller's list order changes too.
            receipt.Payments.Sort();
            foreach (var item in receipt.Payments)
            {
                var again = true;
                // A payment is sent again when the cashier chooses to retry, so each item may loop
                // several times.
                while (again)
                {
                    again = false;
                    // Card and food-card payments need the matching app on the register and fail
                    // before anything is sent to the device.
                    if (item.PaymentType == PaymentType.CreditCard && !cashRegister.HasBankApp)
                    {
                        if (!cashRegister.HasBankApp)
                        {
                            return Result<string>.Fail(Constants.HasNotBankApp);
                        }
                    }
                    else if (item.PaymentType == PaymentType.FoodCard && !cashRegister.HasFoodCardApp)
                    {
                        if (!cashRegister.HasFoodCardApp)
                        {
                            return Result<string>.Fail(Constants.HasNotFoodCardApp);
                        }
                    }
                    // The same empty tahsilatlar list is passed for every payment. The numbered
                    // out values are overwritten and not read.
                    var result = kasa.bPayment(receipt.DocumentID
                        , ProfiloMapper.GetPaymentType(item.PaymentType)
                        , (double)item.Amount
                        , 0, 0, tahsilatlar
                        , out int v1, out int v2, out int v3, out double v4, out double v5, out double v6);
                    if (result)
                    {
                        if (result && item.PaymentType == PaymentType.CreditCard)
                        {
                            receipt.ChangeWaitingMessage?.Invoke("Banka işleminin sonucu bekleniyor");
                            var sw = new Stopwatch();
                            sw.Start();
                            // Polls every 500 ms. A successful status breaks out, and response
                            // code 172 keeps polling. If the timeout passes with no answer, the
                            // loop ends and the next payment is sent; _EndReceipt later compares
                            // paid totals with the receipt.
                            while (!(sw.ElapsedMilliseconds > receipt.TimeOutMilliseconds))
                            {
                                if (kasa.bCreditPaymentStatus(receipt.DocumentID, out v3, out v2, out v1
                                , out double totalReceiptAmount
                                , out double totalTax
                                , out double posRespTimeOfDay
                                , out string posID
                                , out int responseCode
                                , out int vPosType
                                , out string creditCardNo
                                , out int transactionDate
                                , out int transactionTime
                                , out int batchNo
                                , out string retRefNo
                                , out string authCode
                                , out string additionalInfo
                                , out int InstallmentNumber))
                                {
                                    break;
                                }
                                else if ((int)kasa.xLastRESPONSE_CODE != 172)
                                {
                                    // A bank error code prompts the cashier through TryAgainBank.
                                    // A null callback or any answer other than Bank or Cash aborts
                                    // the payment.
                                    if (authCode.Trim() != "00") /* If bank error code returned then we will refresh the screen to ask */
                                    {
                                        if (item.PaymentType == PaymentType.CreditCard)
                                        {
                                            var errorAnswer = receipt.TryAgainBank?.Invoke("");
                                            if(errorAnswer == BankErrorRefreshType.Bank)
                                            {
                                                again = true;
                                                break;
                                            }
                                            else if(errorAnswer == BankErrorRefreshType.Cash)
                                            {
                                                // Changes the payment to cash on the caller's own
                                                // PaymentItem, then loops to send it again as cash.
                                                item.PaymentType = PaymentType.Cash;
                                                again = true;
                                                break;
                                            }
                                            else
                                            {
                                                receiptStatus = beforeStatus;
                                                return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                                            }
                                        }
                                    }
                                    // Reached when authCode is "00" but the status call still
                                    // failed. The device's message is returned.
                                    return Result<string>.Fail($"_Payment-bCreditPaymentStatus" + GetMessage());
                                }
                                Thread.Sleep(500);
                            }
                            sw.Stop();
                        }
                    }
                    else
                    {
                        return Result<string>.Fail("_Payment-bPayment" + GetMessage());
                    }
                }
            }
            return Result<string>.Instance(true);
        }

        /// <summary>
        /// Sends all items in one batch, with SubDiscountTotal as a receipt-level discount. The
        /// batch fails if the call fails or if any per-line response code is non-zero, and the
        /// first such line is reported.
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            receiptStatus = ReceiptStatus.SendItem;
            var sahisItems = _getItems(receipt);
            bool result = kasa.bSaleBatchItems(receipt.DocumentID
                , sahisItems
                , (double)receipt.SubDiscountTotal
                , 0
                , out int v2
                , out int v3
                , out int v4
                , out double v5
                , out double v6
                , out List<ResponseMessageEntry> response);
            if (!result)
                return Result<string>.Fail("_SendItem-bSaleBatchItems" + GetMessage());
            var errorLine = response.FirstOrDefault(x => x.iResponseCode != 0);
            if (errorLine != null)
            {
                // The size tags are kept in the message text so that the code shows larger
                // wherever the message is displayed.
                return Result<string>.Fail("_SendItem-bSaleBatchItems-errorLine\n Code :<size=25>"
                    + errorLine.iResponseCode + "</size>\nMessage" + errorLine.strResponseMessage);
            }
            return Result<string>.Instance(result);
        }

        /// <summary>
        /// Items the mapper returns null for are left out, but the counter still advances. With
        /// barcode "869" in third position, the sent barcode is "8693" even if an earlier item was
        /// skipped.
        /// </summary>
        private List<SoldItemEntry> _getItems(ReceiptModel receipt)
        {
            List<SoldItemEntry> soldItems = new List<SoldItemEntry>();
            int count = 0;
            foreach (var item in receipt.Items)
            {
                count += 1;
                var sahisItem = ProfiloMapper.GetItem(item, cashRegister);
                if (sahisItem != null)
                {
                    sahisItem.strBarcode = item.Barcode + count.ToString();
                    soldItems.Add(sahisItem);
                }
            }
            return soldItems;
        }

        /// <summary>
        /// Prints each note as a free line after converting it with Constants.YkTurkce. Per-line
        /// failures are ignored, so this step always succeeds.
        /// </summary>
        private Result<string> _SendFrelines(ReceiptModel receipt)
        {
            foreach (var item in receipt.Notes)
            {
                kasa.bFiscalReceiptFreeLine(receipt.DocumentID, Constants.YkTurkce(item));
            }
            return Result<string>.Instance(true);
        }
        /// <summary>
        /// Opens a device document whose type and subtype come from the receipt type, passing the
        /// invoice and customer fields along.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receiptModel)
        {
            var documenttype = ProfiloMapper.GetDocumentType(receiptModel.ReceiptType);
            var subDocumenttype = ProfiloMapper.GetSubDocumentType(receiptModel.ReceiptType);
            var result = kasa.bStartDocument(documenttype
                       , subDocumenttype
                       , receiptModel.TCKN
                       , receiptModel.VKN
                       , receiptModel.InvoiceSerialCode
                       , receiptModel.InvoiceSerialNumber
                       , receiptModel.DatetimeInvoice
                       , receiptModel.CompanyName
                       , receiptModel.TelephoneNumber
                       , receiptModel.ComissionPrice
                       , receiptModel.InvoicePrice
                       , out string documentNumber
                       , out int zNumber
                       , out int receiptNumber
                       , out int receiptSubNumberToday);
            if (result)
            {
                // Stores the device's document number as DocumentID, which later steps and
                // PrintReceipt's retry check rely on, and hands it with the Url to the caller's
                // callback.
                receiptModel.DocumentID = documentNumber;
                receiptModel.ReceiptDocumentNumberSet?.Invoke(documentNumber, receiptModel.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            else
            {
                return Result<string>.Fail($"_StartDocument\n" + GetMessage());
            }
        }

        /// <summary>
        /// Reads the device's last response text for error messages. A missing folder structure
        /// makes it clear isInit and pair and log in again at once, replacing kasa, and the message
        /// then tells the user to retry.
        /// </summary>
        private string GetMessage()
        {
            var message = kasa.strGetLastResponseDescription();
            if (kasa.xLastRESPONSE_CODE == Edata.Floppy.DataModel.ResponseMessage.RESPONSE_CODE.Folderstructurornonexist
                && !_rePairRunning)
            {
                isInit = false;
                _rePairRunning = true;
                try
                {
                    InitLogin();
                }
                finally
                {
                    _rePairRunning = false;
                }
                message = "Kasa ile yeniden eşleşilmesi gerekti \nYeniden Deneyiniz";
            }
            return message;
        }
        /// <summary>
        /// Cancels every document the device still has open before a new one starts. It queries
        /// only on first use or when the previous receipt did not reach None, and it always reports
        /// success whatever the cancels return.
        /// </summary>
        public Result<string> _HasOpenedDocumentClose()
        {
            if (_CheckHasOpenedDocumentClose && receiptStatus == ReceiptStatus.None)
                return Result<string>.Success();
            var result = _GetOpenDocument();
            _CheckHasOpenedDocumentClose = true;
            if (result.Successful && result.Data.ExNotEmpty())
            {
                var documents = result.Data.Split(',');
                foreach (var item in documents)
                {
                    if (item.ExNotEmpty())
                    {
                        CancelReceipt(item);
                    }
                }
            }
            return Result<string>.Success();
        }
        /// <summary>
        /// Ends the device document named by DocumentID. The receipt and Z numbers returned are
        /// discarded.
        /// </summary>
        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            receipt.ChangeWaitingMessage?.Invoke("Kasadaki fiş kapatılıyor");
            if (kasa.bEndDocument(receipt.DocumentID, 0
                    , out int receiptNumber
                    , out int zNumber
                    , out int outReceiptStatus))
            {
                return Result<string>.Success();
            }
            else
                return Result<string>.Fail($"_CloseDocument\n" + GetMessage());
        }
        /// <summary>
        /// Switches the device to the sales screen, which LoadSetting and all reports use to leave
        /// their special modes.
        /// </summary>
        public Result<string> _SetModeSale()
        {
            if (kasa.bEnterSalesScreen(cashRegister.LoginModel.Id, cashRegister.LoginModel.Password))
            {
                return Result<string>.Success();
            }
            else
                return Result<string>.Fail("_SetModeSale\n" + GetMessage());
        }

        /// <summary>
        /// ZEndReportcopy, PrintPay and GetInfo always succeed without touching the device.
        /// </summary>
        public Result<string> ZEndReportcopy()
        {
            return Result<string>.Success();
        }

        public Result<string> PrintPay(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        public Result<string> GetInfo()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Writes floppy.ini into AppFolder. Defaults and the certificate swap happen only when the
        /// file did not exist yet; the connection keys are rewritten on every call.
        /// </summary>
        private void _checkIniFile()
        {

            using (var ini = new Ini(cashRegister.AppFolder, "floppy.ini"))
            {
                var filename = Path.Combine(cashRegister.AppFolder, "floppy.ini");
                if(!File.Exists(filename))
                {
                    ini.WriteString("Info", "FloppyUseEncryption", "True");
                    ini.WriteString("Info", "GMPVersion", "3");
                    ini.WriteString("Info", "FiscalDeviceBrand", "Profilo PAX");
                    // A P- prefixed certificate becomes the active one, and the previous active
                    // file is kept under a V- prefix. File.Copy does not overwrite here, so an
                    // existing V- or active file at the copy target throws an IOException out of
                    // Init.
                    if(File.Exists(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt")))
                    {
                        if(File.Exists(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt")))
                        {
                            File.Copy(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt")
                                , Path.Combine(cashRegister.AppFolder, "V-Kurumsal-s1.crt"));
                            File.Delete(Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt"));
                        }
                        File.Copy(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt")
                            , Path.Combine(cashRegister.AppFolder, "Kurumsal-s1.crt"));
                        File.Delete(Path.Combine(cashRegister.AppFolder, "P-Kurumsal-s1.crt"));
                    }
                    if (File.Exists(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer")))
                    {
                        if (File.Exists(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer")))
                        {
                            File.Copy(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer")
                                , Path.Combine(cashRegister.AppFolder, "V-OKC-S1.cer"));
                            File.Delete(Path.Combine(cashRegister.AppFolder, "OKC-S1.cer"));
                        }
                        File.Copy(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer")
                            , Path.Combine(cashRegister.AppFolder, "OKC-S1.cer"));
                        File.Delete(Path.Combine(cashRegister.AppFolder, "P-OKC-S1.cer"));
                    }
                }
                ini.WriteString("Info", "FiscalCodeAndNumber", cashRegister.SerialNumber);
                // Only TcpIp gives ETHERNET; every other connection type is written as SERIAL.
                ini.WriteString("Info", "CommunicationType", cashRegister.ConnectionType == ConnectionTypes.TcpIp
                        ? "ETHERNET"
                        : "SERIAL");
                if (cashRegister.ConnectionType == ConnectionTypes.SerialPort)
                {
                    // The COM port key is written only for serial connections. Ip and the fixed
                    // port 8888 are written in every case.
                    ini.WriteString("Info", "FiscalModuleComPort", "COM" + cashRegister.Port);
                }
                ini.WriteString("Info", "Ip", cashRegister.Ip);
                ini.WriteString("Info", "PORT", "8888");
            }
        }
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
