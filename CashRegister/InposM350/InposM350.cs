/*
 * Drives a networked fiscal register through the InposExt API. It turns a ReceiptModel into a
 * device sale: it pairs and logs in once, blocks the device keys, cancels any sale left open,
 * starts a plain or invoice sale, adds items, discount and payments, then waits for the device to
 * close the receipt. Each step returns a Result<string>, and steps are chained with Execute so the
 * first failure stops the chain, after which the keys are unblocked. The private Execute wrapper
 * retries device calls, re-pairs when the device reports MesgucMesajılıYanıtBekliyor, and clears
 * isInit on messages starting with "6", so the next public call runs Init again. The shared fields
 * kasaReceipt and kasaTotals are cleared when each print starts and are filled by device calls,
 * which supply the receipt and Z numbers written back to the model.
 */
using CashRegister.Abstract;
using Extensions;
using Inpos;
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Threading;

namespace CashRegister.InposM350
{
    public class InposM350 : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Milliseconds WaitInvoice must have spent before a StateEcrBlaockedPaying state is
        /// reported as EcrFisKapatilmamisParaEksik.
        /// </summary>
        private const int SEND_INVOICE_WAIT = 35000;
        /// <summary>
        /// Milliseconds each WaitReceiptData call in _EndReceipt may block.
        /// </summary>
        private const int TASK_WAIT = 300000;
        /// <summary>
        /// _EndReceipt loops while i &lt;= TRY_COUNT, so it polls up to six times (i from 0 to 5).
        /// </summary>
        private const int TRY_COUNT = 5;
        /// <summary>
        /// Per-call device timeout in milliseconds; the fiscal memory queries pass ten times this
        /// value, 50000.
        /// </summary>
        private readonly uint timeout = 5000;
        /// <summary>
        /// Pause in milliseconds between state polls in WaitInvoice.
        /// </summary>
        private const int WAIT = 1000;
        /// <summary>
        /// Receipt number and Z number of the current sale. The print methods clear it, SaleState
        /// and WaitReceiptData fill it, and _SendItem and ReceiptEndSucces read it.
        /// </summary>
        private InposSaleReceipt kasaReceipt = new InposSaleReceipt();
        /// <summary>
        /// Running totals the device returns while items are added; the print methods clear it at
        /// the start.
        /// </summary>
        private InposEcrSaleTotals kasaTotals = new InposEcrSaleTotals();
        /// <summary>
        /// Sale state from the last _GetOpenDocument call; _HasOpenedDocumentClose decides on it.
        /// </summary>
        private InposEcrSaleState inposEcrSaleState;
        /// <summary>
        /// Set by Init after pairing, login and key lock succeed. CloseAndStartConnection clears
        /// it, and so does Execute on messages starting with "6", so the next report or print runs
        /// Init again.
        /// </summary>
        private bool isInit = false;
        /// <summary>
        /// Lets KeyLock skip the device call when the keys are already blocked. KeyUnlock always
        /// sends its command.
        /// </summary>
        private bool isKeyLock = false;

        /// <summary>
        /// Only hands the model to the base class; the device is first contacted in Init.
        /// </summary>
        public InposM350(CashRegisterModel cashRegister) : base(cashRegister)
        {
        }

        /// <summary>
        /// Runs pairing, login and key lock in that order. Each chained step runs only after the
        /// previous one succeeded. Once initialized it returns success at once, so callers can call
        /// it before every operation.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit == true)
            {
                return Result<string>.Success();
            }
            Result<string> result =
                _Pair()
                .Execute(_Login).Execute(KeyLock);
            if (result.Successful)
            {
                isInit = true;
            }
            return result;
        }
        #region BasicRecipt
        /// <summary>
        /// Tahsilat Yazdir
        /// </summary>
        /// <param name="receipt"></param>
        /// <returns></returns>
        public Result<string> PrintPay(ReceiptModel receipt)
        {
            // Clears the shared receipt and totals so numbers from an earlier sale cannot reach
            // this slip. DocumentID is emptied because collection slips are always printed fresh.
            InposExtensions.EmptyIt(kasaReceipt);
            InposExtensions.EmptyIt(kasaTotals);
            receipt.DocumentID = "";
            try
            {
                if (!isInit)
                {
                    var initR = Init();
                    if (!initR.Successful)
                    {
                        return Result<string>.Fail(initR.Message);
                    }
                }
                // Keys are blocked again even after Init, because a failed earlier print unblocks
                // them. KeyLock makes no device call when isKeyLock is already set.
                KeyLock();
                // Setting Pay makes _StartDocument open an invoice sale, makes _SetSaleType switch
                // to Tahsilat, and makes WaitInvoice send OldInvoiceNo as the invoice number.
                receipt.ReceiptType = ReceiptType.Pay;
                // Cancels any open sale, starts the sale, adds the single "Cari Tahsilat" line,
                // sets the collection type, adds payments, then waits for the device to close.
                Result<string> result =
                     _HasOpenedDocumentClose()
               .Execute(_StartDocument, receipt)
               .Execute(_SendItemPay, receipt)
               .Execute(_SetSaleType, receipt)
               .Execute(_Payment, receipt)
               .Execute(_EndReceipt, receipt);
                // Keys are unblocked only on failure; after a successful slip they stay blocked
                // for the next print.
                if (result.IsSuccess == false || result.IsFail == true)
                {
                    KeyUnlock();
                }
                return result;
            }
            catch (Exception es)
            {
                // The keys are unblocked before rethrowing so the device is not left blocked.
                KeyUnlock();
                throw es;
            }
        }

        /// <summary>
        /// Fis yazdir
        /// </summary>
        /// <param name="receipt"></param>
        /// <returns></returns>
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            // Same reset as PrintPay. DocumentID is kept because it may name a sale that was
            // already sent to the device.
            InposExtensions.EmptyIt(kasaReceipt);
            InposExtensions.EmptyIt(kasaTotals);
            try
            {
                if (!isInit)
                {
                    var initR = Init();
                    if (!initR.Successful)
                    {
                        return Result<string>.Fail(initR.Message);
                    }
                }
                // DocumentID has the form "receiptNo-zNo", written by _SendItem after each item,
                // for example "42-7". If that sale exists on the device and is fully paid, it is
                // reported as finished and nothing is printed again.
                if (receipt.DocumentID.ExNotEmpty())
                {
                    string[] kasaTotalStr = receipt.DocumentID.Split('-');
                    if (kasaTotalStr.Length == 2)
                    {
                        uint receiptNumber, zNumber;
                        if (uint.TryParse(kasaTotalStr[0], out receiptNumber))
                        {
                            if (uint.TryParse(kasaTotalStr[1], out zNumber))
                            {
                                // Both numbers must be nonzero, so "0-7" or "42-0" fall through to
                                // a fresh print.
                                if (receiptNumber > 0 && zNumber != 0)
                                {
                                    InposSaleReceipt openReceipt = new InposSaleReceipt
                                    {
                                        receiptNo = receiptNumber,
                                        zNo = zNumber
                                    };
                                    InposEcrSaleTotalsExt kasaTotalEx = new InposEcrSaleTotalsExt();
                                    // Looks the earlier receipt up by its numbers. If its totals
                                    // cover Total minus SubDiscountTotal (for example 100 − 10 =
                                    // 90), the model gets the numbers and the payments read from
                                    // the device.
                                    var res = Execute(() => InposExt.ReceiptData(timeout, ref openReceipt, ref kasaTotalEx));
                                    if (res.Successful && kasaTotalEx.Payed(receipt.Total - receipt.SubDiscountTotal))
                                    {
                                        receipt.ReceiptNumber = (int)receiptNumber;
                                        receipt.ZNumber = (int)zNumber;
                                        return ReceiptEndSucces(receipt, kasaTotalEx);
                                    }
                                }
                            }
                        }
                    }
                }
                // Every other case, including a failed lookup or an underpaid earlier sale, prints
                // a new sale. The first step cancels any sale still open on the device.
                Result<string> result =
                     _HasOpenedDocumentClose()
               .Execute(_StartDocument, receipt)
               .Execute(_SendItem, receipt)
               .Execute(_DiscountSubTotal, receipt)
               .Execute(_Payment, receipt)
               .Execute(_EndReceipt, receipt);
                if (result.IsSuccess == false || result.IsFail == true)
                {
                    KeyUnlock();
                }
                return result;
            }
            catch (Exception ex)
            {
                KeyUnlock();
                throw ex;
            }
        }

        /// <summary>
        /// Acik Kalan fisi iptal et
        /// </summary>
        /// <param name="documentID"></param>
        /// <returns></returns>
        public Result<string> CancelReceipt(string documentID)
        {
            // documentID is not used; the call cancels whatever sale is open on the device.
            return Execute(() => InposExt.CancelSale(timeout));
        }

        /// <summary>
        /// Makes no device call and always succeeds.
        /// </summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Always fails with HasNotCashDriverOpen and sends nothing to the device.
        /// </summary>
        public Result<string> CashDrawerOpen()
        {
            return Result<string>.Fail(Constants.HasNotCashDriverOpen);
        }

        /// <summary>
        /// Sends each department as a device section. The price is multiplied by 100 and truncated
        /// to ulong (12.5 becomes 1250), and the Id is cast to byte. Every department is tried, and
        /// the messages of failed ones are concatenated into the returned result.
        /// </summary>
        public Result<string> LoadSetting(SettingModel setting)
        {
            string error = "";
            foreach (var item in setting.Departman)
            {
                InposEcrSaleItem data = new InposEcrSaleItem
                {
                    unitPrice = (ulong)(item.Price * 100),
                    discountRate = 0,
                    discountAmount = 0,
                    name = item.Name,
                    section = (byte)(item.Id)
                };
                var sectionResult = Execute(() => InposExt.SectionData(timeout, ref data));
                if (!sectionResult.Successful || sectionResult.IsFail == true)
                {
                    error += sectionResult.Message;
                }
            }
            return Result<string>.Instance(true, error);
        }

        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            // Makes no device call; always returns the same text with true.
            return Result<string>.Instance(true, "Bu kasada belge kapatilamiyor");
        }

        public Result<string> _GetOpenDocument()
        {
            // Fills inposEcrSaleState, kasaTotals and kasaReceipt from the device; callers read
            // those fields after this returns.
            return Execute(() => InposExt.SaleState(timeout, out inposEcrSaleState, ref kasaTotals, ref kasaReceipt));
        }

        public Result<string> _SetSaleType(ReceiptModel receipt)
        {
            // Only collection slips change the sale type; every other receipt passes through.
            if (receipt.ReceiptType != ReceiptType.Pay)
            {
                return Result<string>.Success();
            }
            return Execute(() => InposExt.SetSaleType(timeout, InposSaleType.Tahsilat));
        }

        public Result<String> _HasOpenedDocumentClose()
        {
            // If the state query itself fails, this still returns success and printing continues.
            Result<String> result = _GetOpenDocument();

            if (result.Successful && result.IsFail == false)
            {
                if (inposEcrSaleState == InposEcrSaleState.Closed)
                {
                    return Result<string>.Success();
                }
                else
                {
                    // Any state other than Closed means a sale is open, and it is cancelled before
                    // the new one starts.
                    return CancelReceipt("");
                }
            }
            else
            {
                return Result<string>.Success();
            }
        }

        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            Result<string> result;
            // Invoice, e-invoice, e-archive invoice and collection slips all open an invoice sale,
            // and their invoice data is sent later by WaitInvoice. All other types, including
            // Expense, open a plain sale.
            switch (receipt.ReceiptType)
            {
                case ReceiptType.Invoice:
                    {
                        result = Execute(() => InposExt.StartSaleWithInvoice(timeout));
                        break;
                    }
                case ReceiptType.EInvoice:
                    {
                        result = Execute(() => InposExt.StartSaleWithInvoice(timeout));
                        break;
                    }
                case ReceiptType.Pay:
                    {
                        result = Execute(() => InposExt.StartSaleWithInvoice(timeout));
                        break;
                    }
                case ReceiptType.EArciveInvoice:
                    {
                        result = Execute(() => InposExt.StartSaleWithInvoice(timeout));
                        break;
                    }
                default:
                    {
                        result = Execute(() => InposExt.StartSale(timeout));
                        break;
                    }
            }
            // After a successful start, the state query fills kasaReceipt so _SendItem can build
            // DocumentID from this sale's numbers.
            if (result.Successful && result.IsFail == false)
            {
                return _GetOpenDocument();
            }
            else
            {
                return result;
            }
        }

        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            // For invoice-type receipts the device must first receive the invoice data. If that
            // fails, the receipt fails with that error's message.
            var err = InvoiceComplate(receipt);
            if (err != InposExtError.Success)
            {
                return Result<string>.Fail(err.Messsage());
            }
            else if (receipt.HasCashOrOther())
            {
                // When HasCashOrOther is true, the numbers are copied from kasaReceipt and the
                // method returns without polling for receipt data and without rebuilding Payments.
                receipt.ZNumber = (int)kasaReceipt.zNo;
                receipt.ReceiptNumber = (int)kasaReceipt.receiptNo;
                return Result<string>.Success();
            }
            // Polls WaitReceiptData until the totals cover Total minus SubDiscountTotal. A
            // successful poll with a shortfall simply loops again.
            int i = 0;
            InposEcrSaleTotalsExt kasaTotalsEx = new InposEcrSaleTotalsExt();
            while (i <= TRY_COUNT)
            {
                err = InposExt.WaitReceiptData(TASK_WAIT, ref kasaReceipt, ref kasaTotalsEx);
                if (err == InposExtError.Success)
                {
                    if (kasaTotalsEx.Payed(receipt.Total - receipt.SubDiscountTotal))
                    {
                        return ReceiptEndSucces(receipt, kasaTotalsEx);
                    }
                }
                else if (err == InposExtError.EcrFisKapatilmamisParaEksik)
                {
                    // TryBankPayment gives the missing amount. When it is positive, TryAgainBank
                    // asks how to cover it. Bank or Cash adds a payment of amount × 100 (25.40
                    // becomes 2540), Cancel fails the receipt, and no callback or any other answer
                    // just polls again.
                    var amount = kasaTotalsEx.TryBankPayment(receipt);
                    if (amount > 0)
                    {
                        BankErrorRefreshType? tryAgain = receipt.TryAgainBank?.Invoke("");

                        if (tryAgain == BankErrorRefreshType.Bank)
                        {
                            InposExt.AddPayment(Inpos.PaymentType.CreditCard, (ulong)(amount * 100));
                        }
                        else if (tryAgain == BankErrorRefreshType.Cash)
                        {
                            InposExt.AddPayment(Inpos.PaymentType.Cash, decimal.ToUInt64(amount * 100));
                        }
                        else if (tryAgain == BankErrorRefreshType.Cancel)
                        {
                            return Result<string>.Fail(err.Messsage());
                        }
                    }
                }
                else if (err == InposExtError.KagitBitmis)
                {
                    // The paper check chooses the message shown through HoldUp: out of paper, or
                    // check the register screen. Polling then resumes.
                    if (InposExt.CheckPrinterPaper(timeout) != InposExtError.Success)
                    {
                        receipt.HoldUp?.Invoke(Constants.OutOfPaper, false);
                    }
                    else
                    {
                        receipt.HoldUp?.Invoke(Constants.CheckCashRegisterScreen, false);
                    }
                }
                else if (err.In(InposExtError.MesgucMesajılıYanıtBekliyor, InposExtError.MesajGonderemedi))
                {
                    // These errors reset and re-pair the connection, which also clears isInit.
                    CloseAndStartConnection();
                }
                else if (err == InposExtError.EcrFisKapatilmamisParaEksik)
                {
                    CloseAndStartConnection();
                }
                i++;
            }
            // After the loop the last totals decide, so a fully paid receipt succeeds even if the
            // last poll returned an error. Otherwise the last error's message is returned as the
            // failure.
            if (kasaTotalsEx.Payed(receipt.Total - receipt.SubDiscountTotal))
            {
                return ReceiptEndSucces(receipt, kasaTotalsEx);
            }
            else if (err != InposExtError.Success)
            {
                return Result<string>.Fail(err.Messsage());
            }
            return Result<string>.Fail(err.Messsage());
        }

        /// <summary>
        /// Zero numbers from the device leave the model's numbers untouched, such as those
        /// PrintReceipt sets before calling this on its resume path. Payments are rebuilt from the
        /// device totals.
        /// </summary>
        private Result<string> ReceiptEndSucces(ReceiptModel receipt, InposEcrSaleTotalsExt kasaTotalsEx)
        {
            if (kasaReceipt.zNo != 0)
            {
                receipt.ZNumber = (int)kasaReceipt.zNo;
            }
            if (kasaReceipt.receiptNo != 0)
            {
                receipt.ReceiptNumber = (int)kasaReceipt.receiptNo;
            }
            receipt.Payments = InposMapper.GetPayment(kasaTotalsEx, receipt);
            return Result<string>.Success();
        }

        private Result<string> CloseAndStartConnection()
        {
            // Clearing isInit first makes the next report or print rerun Init, including login and
            // key lock, even though only pairing happens here.
            isInit = false;
            InposExt.Close();
            return _Pair();
        }

        /// <summary>
        /// Fatura fisi kapanismamis ise fisi kapatmayi sagla
        /// </summary>
        /// <param name="receipt"></param>
        /// <returns></returns>
        private InposExtError InvoiceComplate(ReceiptModel receipt)
        {
            // These four types are exactly the ones _StartDocument opens with
            // StartSaleWithInvoice, so they need invoice data before the receipt can close.
            if (receipt.ReceiptType.In(ReceiptType.Invoice, ReceiptType.EInvoice, ReceiptType.EArciveInvoice, ReceiptType.Pay))
            {
                return WaitInvoice(receipt);
            }
            return InposExtError.Success;
        }

        /// <summary>
        /// Kasa tarafindan fatura bilgileri isteniyor. 5 Dakika icinde fatura bilgileri verilmediği taktirde işlemi iptal ediyoruz.
        /// </summary>
        /// <param name="receipt"></param>
        /// <returns></returns>
        private InposExtError WaitInvoice(ReceiptModel receipt)
        {
            // Polls the register state about once a second for up to 300000 ms.
            Stopwatch watch = new Stopwatch();
            watch.Start();
            int timeout = 300000;
            while (watch.ElapsedMilliseconds <= timeout)
            {
                InposExtError ecrStateError = InposExt.EcrSaleState(1500, out InposEcrState inposEcrState, out InposEcrSaleState inposEcrSaleState);
                if (ecrStateError != InposExtError.Success)
                {
                    // A failed state query skips the one-second sleep and polls again at once,
                    // though each query can take up to 1500 ms.
                    continue;
                }
                // When the device asks for invoice data, the fields are filled according to the
                // receipt type and sent once.
                if (inposEcrState == InposEcrState.StateInvoiceInformation)
                {
                    InposInvoiceData data = new InposInvoiceData();
                    switch (receipt.ReceiptType)
                    {
                        case ReceiptType.Invoice:
                            data.invoiceType = InvoiceType.Invoice;
                            // An empty InvoiceSerialNumber is sent as "1".
                            data.invoiceNo = receipt.InvoiceSerialNumber.ExNotEmpty() ? receipt.InvoiceSerialNumber : "1";
                            break;

                        case ReceiptType.EInvoice:
                            data.invoiceType = InvoiceType.EInvoice;
                            break;

                        case ReceiptType.Pay:
                            data.invoiceType = InvoiceType.Invoice;
                            // Collection slips send OldInvoiceNo as the invoice number.
                            data.invoiceNo = receipt.OldInvoiceNo;
                            break;

                        case ReceiptType.EArciveInvoice:
                            data.invoiceType = InvoiceType.EArchiveInvoice;
                            break;
                    }
                    return SendInvoiceInfo(data, receipt);
                }
                else if (inposEcrState == InposEcrState.StateEcrBlaockedPaying && watch.ElapsedMilliseconds >= SEND_INVOICE_WAIT)
                {
                    // Once SEND_INVOICE_WAIT ms have passed with the device blocked on payment,
                    // the shortfall error is returned so _EndReceipt can add further payment.
                    return InposExtError.EcrFisKapatilmamisParaEksik;
                }
                Thread.Sleep(WAIT);
            }
            watch.Stop();
            // Running out of time returns ButunelemanlarCikarilacakKasadaVazgecilen as the
            // failure.
            return InposExtError.ButunelemanlarCikarilacakKasadaVazgecilen;
        }

        private InposExtError SendInvoiceInfo(InposInvoiceData data, ReceiptModel receipt)
        {
            // A TaxNumber equal to GENEL_VERGI_NO or longer than 10 characters is sent as TAXID;
            // all others are sent as TCKN. For example, 10 characters give TCKN and 11 give TAXID.
            if (receipt.TaxNumber == Constants.GENEL_VERGI_NO || receipt.TaxNumber.Length > 10)
            {
                data.noType = CustomerNoType.TAXID;
            }
            else
            {
                data.noType = CustomerNoType.TCKN;
            }
            data.slipCount = 1;
            data.printDeliveryNote = 1;
            // A number longer than 11 characters is passed through ExMid(1, 11); shorter ones are
            // sent unchanged.
            data.customerNo = receipt.TaxNumber.Length > 11 ? receipt.TaxNumber.ExMid(1, 11) : receipt.TaxNumber;
            return InposExt.EndSaleWithInvoice(ref data);
        }
        #endregion

        /// <summary>
        /// Makes no device call and always succeeds.
        /// </summary>
        public Result<string> _Ping()
        {
            return Result<string>.Success();
        }

        public Result<string> _Payment(ReceiptModel receipt)
        {
            // Expense receipts end the sale once per payment with EndSaleWithReturnedItemsSlip,
            // which is passed only the payment type and no amount.
            if (receipt.ReceiptType == ReceiptType.Expense)
            {
                foreach (PaymentItem payment in receipt.Payments)
                {
                    Result<string> r;
                    switch (payment.PaymentType)
                    {
                        case PaymentType.Cash:
                            {
                                r = Execute(() => InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.Cash));
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.CreditCard:
                            {
                                if (!cashRegister.HasBankApp)
                                {
                                    return Result<string>.Fail(Constants.HasNotBankApp);
                                }
                                // A BankId of 99999 is sent as ExternalCreditCard instead of
                                // CreditCard.
                                if (payment.BankId == 99999)
                                {
                                    r = Execute(() => InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.ExternalCreditCard));
                                }
                                else
                                {
                                    r = Execute(() => InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.CreditCard));
                                }
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.FoodCard:
                            {
                                if (!cashRegister.HasFoodCardApp)
                                {
                                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                                }
                                r = Execute(() => InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.FoodCard));
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.Other:
                            {

                                r = Execute(() => InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.Voucher));
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        // Any type not listed fails with its name in the message.
                        default:
                            return Result<string>.Fail(string.Format(Constants.PaynemtTypeNotSupported, payment.PaymentType.ToString()));
                    }
                }
            }
            else
            {
                // Counts card payments so that every card except the last asks the operator
                // through HoldUp to confirm it was received. With two cards, the first lowers the
                // count to 1 and asks; the second lowers it to 0 and does not ask.
                int errorCreditCardCount = receipt.Payments.Where(x => (x.PaymentType == PaymentType.CreditCard || x.PaymentType == PaymentType.ExternalCreditCard)).Count();
                // If any card payment is present, every payment of any type is followed by a
                // 5-second sleep.
                bool sleep = receipt.Payments.Any(x => x.PaymentType.In(PaymentType.FoodCard, PaymentType.ExternalFoodCard, PaymentType.CreditCard, PaymentType.ExternalCreditCard));

                foreach (PaymentItem payment in receipt.Payments)
                {
                    Result<string> r;
                    switch (payment.PaymentType)
                    {
                        case PaymentType.Cash:
                            {
                                // With a single payment, GivenAmount is added to the cash sent:
                                // Amount 90 and GivenAmount 10 send 10000. With several payments
                                // only Amount is sent. ChangeAmount then takes GivenAmount.
                                r = Execute(() => InposExt.AddPayment(Inpos.PaymentType.Cash, (ulong)((payment.Amount + (receipt.Payments.Count == 1 ? payment.GivenAmount : 0)) * 100)));
                                if (r.Successful || !r.IsFail)
                                {
                                    payment.ChangeAmount = payment.GivenAmount;
                                }
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.Other:
                            {
                                r = Execute(() => InposExt.AddPayment(Inpos.PaymentType.Voucher, (ulong)(payment.Amount * 100)));
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.CreditCard:
                            {
                                if (!cashRegister.HasBankApp)
                                {
                                    return Result<string>.Fail(Constants.HasNotBankApp);
                                }
                                // BankId 99999 goes as ExternalCreditCard without changing the
                                // count or asking for confirmation. Any other id lowers the count.
                                if (payment.BankId != 99999)
                                {
                                    errorCreditCardCount--;

                                    r = Execute(() => {
                                        // With BankaAQYolla, BankId is converted to Acquirer by
                                        // Enum.Parse on its text, and the payment is routed to
                                        // that acquirer.
                                        if (receipt.BankaAQYolla)
                                        {
                                            Acquirer acquirer = (Acquirer)Enum.Parse(typeof(Acquirer), payment.BankId.ToString());
                                            return InposExt.AddPayment(Inpos.PaymentType.CreditCard, (ulong)(payment.Amount * 100), acquirer);
                                        }
                                        else
                                        {
                                            return InposExt.AddPayment(Inpos.PaymentType.CreditCard, (ulong)(payment.Amount * 100));
                                        }
                                    });
                                    // The question is asked after the payment has been sent.
                                    // Answering no returns PaymentNotReceived.
                                    if (errorCreditCardCount > 0)
                                    {
                                        if (receipt.HoldUp?.Invoke(payment.PaymentType + "\n" + payment.Amount + " için ödeme alındı mı ? ", true) == false)
                                        {
                                            return Result<string>.Fail(Constants.PaymentNotReceived);
                                        }
                                    }
                                }
                                else
                                {
                                    r = Execute(() => InposExt.AddPayment(Inpos.PaymentType.ExternalCreditCard, (ulong)(payment.Amount * 100)));
                                }
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.ExternalCreditCard:
                            {
                                errorCreditCardCount--;
                                // External cards are sent as OtherCreditCard. The confirmation is
                                // asked before the device result is checked.
                                r = Execute(() => InposExt.AddPayment(Inpos.PaymentType.OtherCreditCard, (ulong)(payment.Amount * 100)));
                                if (errorCreditCardCount > 0)
                                {
                                    if (receipt.HoldUp?.Invoke(payment.PaymentType + "\n" + payment.Amount + " için ödeme alındı mı ? ", true) == false)
                                    {
                                        return Result<string>.Fail(Constants.PaymentNotReceived);
                                    }
                                }
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.FoodCard:
                            {
                                if (!cashRegister.HasFoodCardApp)
                                {
                                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                                }
                                r = Execute(() => InposExt.AddPayment(Inpos.PaymentType.FoodCard, (ulong)(payment.Amount * 100)));
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        case PaymentType.ExternalFoodCard:
                            {
                                r = Execute(() => {
                                    // External food cards always send the acquirer parsed from
                                    // BankId.
                                    Acquirer acquirer = (Acquirer)Enum.Parse(typeof(Acquirer), payment.BankId.ToString());
                                    return InposExt.AddPayment(Inpos.PaymentType.FoodCard, (ulong)(payment.Amount * 100), acquirer);
                                });
                                if (!r.Successful || r.IsFail == true)
                                {
                                    return r;
                                }
                                break;
                            }
                        default:
                            return Result<string>.Fail(String.Format(Constants.PaynemtTypeNotSupported, payment.PaymentType));
                    }
                    if (sleep)
                    {
                        Thread.Sleep(1000 * 5);
                    }
                }
                
            }
            return Result<string>.Success();
        }

        public Result<string> _SendItem(ReceiptModel receipt)
        {
            // After each accepted item, DocumentID becomes "receiptNo-zNo" from kasaReceipt and is
            // reported through ReceiptDocumentNumberSet. PrintReceipt uses it later to find this
            // sale.
            foreach (var item in receipt.Items)
            {
                InposEcrSaleItem newitem = InposMapper.GetItem(item, cashRegister.SingleLine);
                Result<string> r = Execute(() => InposExt.AddSaleItem(timeout, ref newitem, ref kasaTotals));
                if (!r.Successful || r.IsFail == true)
                {
                    return r;
                }
                receipt.DocumentID = kasaReceipt.receiptNo.ToString() + "-" + kasaReceipt.zNo.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
            }
            return Result<string>.Success();
        }

        public Result<string> _SendItemPay(ReceiptModel receipt)
        {
            // A collection slip has one line named "Cari Tahsilat" for the whole Total, in
            // department 1 with quantity 1.
            ReceiptItem item = new ReceiptItem();
            item.Name = "Cari Tahsilat";
            item.Price = receipt.Total;
            item.DepId = 1;
            item.Quantity = 1;
            InposEcrSaleItem newitem = InposMapper.GetItem(item, cashRegister.SingleLine);
            Result<string> r = Execute(() => InposExt.AddSaleItem(timeout, ref newitem, ref kasaTotals));
            if (!r.Successful || r.IsFail == true)
            {
                return r;
            }
            return Result<string>.Success();
        }

        public Result<string> _DiscountSubTotal(ReceiptModel receipt)
        {
            // A zero discount sends nothing. Otherwise a line carrying only discountAmount in
            // cents is sent, so 7.50 becomes 750.
            if (receipt.SubDiscountTotal == 0)
            {
                return Result<string>.Success();
            }
            InposEcrSaleItem item = new InposEcrSaleItem();
            item.discountRate = 0;
            item.discountAmount = (ulong)(receipt.SubDiscountTotal * 100);
            return Execute(() => InposExt.AddSaleItem(timeout, ref item, ref kasaTotals));
        }

        public Result<string> _SetModeSale()
        {
            return Result<string>.Success();
        }

        public Result<string> _Pair()
        {
            // Up to five pairing attempts, using the serial number, IP and port from the model.
            return Execute(() => InposExt.Initialize(99668, cashRegister.SerialNumber, cashRegister.Ip, cashRegister.PortNumber, timeout), 5);
        }

        public Result<string> _Login()
        {
            // Up to five login attempts are made. A register already in a sale counts as logged
            // in, so the print can close that sale.
            return Execute(() => {
                InposExtError login = InposExt.Login(timeout);
                return login == InposExtError.InposExtErrorSaleAlreadyStarted ? InposExtError.Success : login;
            }, 5);
        }
        public Result<string> KeyLock()
        {
            if (isKeyLock)
            {
                return Result<string>.Success();
            }
            // isKeyLock is set only when the block call succeeds, so a failed call is retried on
            // the next KeyLock.
            Result<string> r = Execute(() => InposExt.BlockEcrKeys());
            if (r.IsSuccess)
            {
                isKeyLock = true;
            }
            return r;
        }
        public Result<string> KeyUnlock()
        {
            Result<string> r = Execute(() => InposExt.UnblockEcrKeys());
            if (r.IsSuccess)
            {
                isKeyLock = false;
            }
            return r;
        }
        public Result<string> XReport()
        {
            // Runs Init first when needed. The keys are not unblocked after the report.
            if (!isInit)
            {
                var initR = Init();
                if (!initR.Successful)
                {
                    return Result<string>.Fail(initR.Message);
                }
            }
            return Execute(() => InposExt.XReport());
        }
        public Result<string> ZReport()
        {
            if (!isInit)
            {
                var initR = Init();
                if (!initR.Successful)
                {
                    return Result<string>.Fail(initR.Message);
                }
            }
            return Execute(() => InposExt.ZReport());
        }

        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            if (!isInit)
            {
                var initR = Init();
                if (!initR.Successful)
                {
                    return Result<string>.Fail(initR.Message);
                }
            }
            // size is passed by reference as the buffer size and the returned text is discarded,
            // so only success or failure comes back. The timeout is 50000 ms.
            int size = 12288;
            // Dates are formatted as digits and parsed to uint, so 2024-03-05 becomes 20240305.
            String startDateStr = startDate.ToString("yyyMMdd");
            String endDateStr = endDate.ToString("yyyMMdd");
            return Execute(() => InposExt.FMDataDate(10 * timeout, uint.Parse(startDateStr), uint.Parse(endDateStr), out String _, ref size));
        }

        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            if (!isInit)
            {
                var initR = Init();
                if (!initR.Successful)
                {
                    return Result<string>.Fail(initR.Message);
                }
            }
            int size = 12288;
            // Z numbers are cast to ushort before the fiscal memory query.
            ushort z1 = (ushort)startZNumber;
            ushort z2 = (ushort)endZNumber;
            return Execute(() => InposExt.FMDataZNo(10 * timeout, z1, z2, out String _, ref size));
        }

        public Result<string> BankReport()
        {
            return Result<string>.Fail(Constants.BankReportConnot);
        }

        /// <summary>
        /// Calls func up to tryCount times and stops at the first Success. On
        /// MesgucMesajılıYanıtBekliyor, unless the delegate's method name contains "Pair", it
        /// resets the connection and, if that works, runs func once more through Execute. Any other
        /// failure returns the error's message.
        /// </summary>
        private Result<string> Execute(Func<InposExtError> func, int tryCount = 1)
        {
            InposExtError r = InposExtError.Success;
            for (int i = 0; i < tryCount; i++)
            {
                r = func();
                if (r == InposExtError.Success)
                {
                    break;
                }
            }
            if (r == InposExtError.Success)
            {
                return Result<string>.Success();
            }
            else
            {
                if (r == InposExtError.MesgucMesajılıYanıtBekliyor)
                {
                    var name = func.GetMethodInfo().Name;
                    if (!name.Contains("Pair"))
                    {
                        var result = CloseAndStartConnection();
                        if (result.Successful && result.IsFail == false)
                        {
                            return Execute(func, 1);
                        }
                    }
                }
                String message = r.Messsage();
                // Any message starting with "6" clears isInit, so the next report or print runs
                // Init again.
                if (message.StartsWith("6")) isInit = false;
                return Result<string>.Fail(message);
            }
        }

        /// <summary>
        /// Makes no device call and always succeeds.
        /// </summary>
        public Result<string> ZEndReportcopy()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Makes no device call and always succeeds.
        /// </summary>
        public Result<string> GetInfo()
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Cash in, cash out and cash edit are not supported by this driver and throw
        /// NotSupportedException.
        /// </summary>
        public Result<string> CashIn(ReceiptModel receipt)
        {
            throw new NotSupportedException();
        }

        public Result<string> CashOut(ReceiptModel receipt)
        {
            throw new NotSupportedException();
        }

        public Result<string> CashEdit(ReceiptModel receipt)
        {
            throw new NotSupportedException();
        }
    }
}
