/*
 * Turns receipts, cancellations, settings and report requests into calls on a SybenoDLL device
 * object, and turns each SybenoResult into a Result<string>. Printing runs a fixed chain of steps:
 * lock, close any open document, start the document, send the items, apply the subtotal discount,
 * take payment, end the receipt and close the document. The steps are chained with Execute. Three
 * fields carry state between calls and print jobs. isInit skips pairing, LastDocumnetIsSuccesFull
 * decides whether recovery runs, and receiptStatus tracks how far the current document has got.
 * When the device returns its own payment list, that list replaces the receipt's payments.
 */
using System;
using CashRegister.Abstract;
using System.Collections.Generic;
using System.Linq;
using Extensions;
using CashRegister.Extensions;
using GMPSmartDLLNet;

namespace CashRegister.Sybeno
{
    /// <summary>
    /// Drives the fiscal register through SybenoDLL. Any successful device call also sets isInit,
    /// so a working connection is not paired again. After a failed print, LastDocumnetIsSuccesFull
    /// stays false, which makes the next print look for an unfinished receipt and close any open
    /// document before starting.
    /// </summary>
    public class SybenoV2 : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Built once in the constructor from the model's serial number and IP. After a start or
        /// end call, code reads device properties from it, such as ReferansNumarasi, ZNumber and
        /// ReceiptNumber, so those reads must follow the matching call.
        /// </summary>
        SybenoDLL _cashRegister;
        /// <summary>
        /// Becomes StartDocument when a document starts and Payment when payment begins. It returns
        /// to None after an EndReceipt that brings back a pay list, and to its earlier value when
        /// the cashier abandons a bank retry.
        /// </summary>
        ReceiptStatus receiptStatus = ReceiptStatus.None;
        bool isInit = false;
        /// <summary>
        /// Starts false, so the very first print after construction also runs the
        /// unfinished-receipt check and the open-document close.
        /// </summary>
        bool LastDocumnetIsSuccesFull = false;
        public SybenoV2(CashRegisterModel cashRegister) : base(cashRegister)
        {
            _cashRegister = new SybenoDLL(cashRegister.SerialNumber, cashRegister.Ip);
        }
        /// <summary>
        /// Returns at once when already initialised; otherwise it pairs and then runs _Login, which
        /// returns success without calling the device. _Pair already sets isInit on success, so the
        /// assignment below only repeats it.
        /// </summary>
        public Result<string> Init()
        {
            if (isInit)
                return Result<string>.Success();
            var resultPair = _Pair().Execute(_Login);
            if(resultPair.Successful)
                isInit = true;
            return resultPair;
        }
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            // Expense receipts report success without any device call.
            if(receipt.ReceiptType.In(ReceiptType.Expense))
                return Result<string>.Success();   
            if (!isInit)
            {
                var resultInit = Init();
                if(!resultInit.Successful)
                    return Result<string>.Fail(resultInit.Message);
            }
            // Recovery path. The receipt's current DocumentID and total are passed to
            // BitmemisFisVarmi. If that succeeds with a non-empty pay list, the device payments
            // are copied onto the receipt and nothing is printed. LastDocumnetIsSuccesFull stays
            // false in that case, so the next print checks again.
            if(!LastDocumnetIsSuccesFull)
            {
                var result=_CheckLastReceipt(receipt);
                if(result.IsSuccess && !result.PayList.ExEmptyList())
                {
                    _addPays(receipt,result);
                    return Result<string>.Success();
                }   
            }
            // Must come after _CheckLastReceipt, which reads the old ID; _StartDocument later
            // fills it from the device reference number.
            receipt.DocumentID = "";
            try
            {
                // Step order matters. _HasOpenedDocumentClose must run before _StartDocument, and
                // _EndReceipt must follow _Payment, because _EndReceipt copies the Z and receipt
                // numbers that later steps and callers read.
                var result = _KeyLock().Execute(_HasOpenedDocumentClose).Execute(_StartDocument, receipt)
                             .Execute(_SendItem, receipt).Execute(_SendTotalDiscount, receipt)
                             .Execute(_Payment, receipt).Execute(_EndReceipt, receipt).Execute(_CloseDocument, receipt);
                // A failed chain leaves the flag false, which makes the next PrintReceipt run
                // recovery and the open-document close.
                LastDocumnetIsSuccesFull = result.Successful;
                return result;
            }
            catch (Exception e)
            {
                // An exception also counts as a failed document before it is rethrown; the finally
                // block then calls _KeyUnlock, which returns success without calling the device.
                LastDocumnetIsSuccesFull = false;
                throw e;
            }
            finally
            {
                _KeyUnlock();
            }
        }
        /// <summary>
        /// DocumentID is parsed with ToLong and cast to ulong, and the total goes through ExToCash.
        /// After a failure it pings once, ignoring the ping's result, and tries once more. Whatever
        /// the second attempt returns is the result.
        /// </summary>
        SybenoResult _CheckLastReceipt(ReceiptModel receipt)
        {
            var result = _cashRegister.BitmemisFisVarmi((ulong)receipt.DocumentID.ToLong(),receipt.Total.ExToCash());
            if (!result.IsSuccess)
            {
                _Ping();
                result = _cashRegister.BitmemisFisVarmi((ulong)receipt.DocumentID.ToLong(),receipt.Total.ExToCash());
            }
            return result;
        }
        /// <summary>
        /// Calls the device only when the previous document did not succeed; otherwise it succeeds
        /// without any device call. Both PrintReceipt and CancelReceipt(ReceiptModel) chain it
        /// right after _KeyLock.
        /// </summary>
        public Result<string> _HasOpenedDocumentClose()
        {
            if (!LastDocumnetIsSuccesFull)
            {
                var result = _cashRegister.AcikFisVarsaKApat("");
                if (result.IsSuccess)
                {
                    isInit = true;   
                    return Result<string>.Success();
                }
                return Result<string>.Fail(result.Message);
            }
            return Result<string>.Success();
        }
        /// <summary>
        /// Calls FisIptal with no arguments; the documentID parameter is not passed on to the
        /// device.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {
            var result = _cashRegister.FisIptal();
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Starts a document and sends its items so there is something to cancel, then cancels it
        /// and closes it without any payment step. The close result is returned only when the
        /// cancel succeeds; otherwise the first failure is returned. LastDocumnetIsSuccesFull is
        /// not updated here.
        /// </summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            receipt.DocumentID = "";
            try
            {
                var resultFirst=_KeyLock().Execute(_HasOpenedDocumentClose)
                             .Execute(_StartDocument, receipt)
                             .Execute(_SendItem, receipt);
                if(resultFirst.Successful)
                {
                    resultFirst = CancelReceipt(receipt.DocumentID);
                    if(resultFirst.Successful)
                        return _CloseDocument(receipt); 
                }  
                return resultFirst;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                _KeyUnlock();
            }
        }
        public Result<string> LoadSetting(SettingModel setting)
        {
            // The register limit is converted with ExToCash before it is sent, together with the
            // supervisor password.
            var result = _cashRegister.LoadSetting(setting, cashRegister.CashRegisterLimit.ExToCash(), cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Apart from its public use, _CheckLastReceipt calls it between its two attempts.
        /// </summary>
        public Result<string> _Ping()
        {
            var result = _cashRegister.PingEco();
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Returns success without calling the device.
        /// </summary>
        public Result<string> _SetModeSale()
        {
            return Result<string>.Success();
        }
        Result<string> _SendTotalDiscount(ReceiptModel receipt)
        {
            // A zero subtotal discount skips the device call entirely; any other value goes
            // through ExToCash and is then cast to int.
            if(receipt.SubDiscountTotal == 0m)
                return Result<string>.Success();
            var result = _cashRegister.AltIndirim((int)receipt.SubDiscountTotal.ExToCash());
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> _Pair()
        {
            // Pairing is requested with false and null as its two arguments.
            var result = _cashRegister.Esles(false,null);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Unlike the report methods, this leaves isInit unchanged on success.
        /// </summary>
        public Result<string> CashDrawerOpen()
        {
            var result = _cashRegister.CashDrawerOpen(cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
                return Result<string>.Success();
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// X, Z, bank and range reports all go through Raporlar with the supervisor password; they
        /// differ only in the flag and the extra arguments.
        /// </summary>
        public Result<string> XReport()
        {
            var result = _cashRegister.Raporlar(FunctionFlags.X_RAPORU, cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> ZEndReportcopy()
        {
            // Passes the flag value 20 as a cast FunctionFlags instead of a named member.
            var result = _cashRegister.Raporlar((FunctionFlags)20, cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> ZReport()
        {
            var result = _cashRegister.Raporlar(FunctionFlags.Z_RAPORU, cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            // The date-range form passes 0 and 0 for the number range and true, followed by the
            // two dates.
            var result = _cashRegister.Raporlar(FunctionFlags.Z_RAPORU, cashRegister.LoginModel.SupervisorPassword, 0, 0, true, startDate, endDate);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            // The number-range form passes the start and end Z numbers and leaves the remaining
            // arguments at their defaults.
            var result = _cashRegister.Raporlar(FunctionFlags.Z_RAPORU, cashRegister.LoginModel.SupervisorPassword, startZNumber,endZNumber);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        public Result<string> BankReport()
        {
            var result = _cashRegister.Raporlar(FunctionFlags.BANKA_RAPORU, cashRegister.LoginModel.SupervisorPassword);
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// The receipt argument is unused; it exists so the method fits the Execute chain
        /// signature.
        /// </summary>
        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            var result = _cashRegister.CloseDocument();
            if (result.IsSuccess)
            {
                isInit = true;
                return Result<string>.Success();
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Returns success without calling the device.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            return Result<string>.Success();
        }
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            // ZNumber and ReceiptNumber are copied from the device before the result is checked,
            // so the receipt gets them even when ending fails.
            var result = _cashRegister.EndReceipt(receipt.Notes);
            receipt.ZNumber = _cashRegister.ZNumber;
            receipt.ReceiptNumber = _cashRegister.ReceiptNumber;
            if (result.IsSuccess)
            {
                // With a pay list, the receipt's payments are replaced and receiptStatus returns
                // to None. Without one, the call still succeeds but the status stays Payment.
                if (!result.PayList.ExEmptyList())
                    {
                        _addPays(receipt,result);
                        receiptStatus = ReceiptStatus.None;
                        return Result<string>.Instance(true, "");
                    }
                    else
                    {
                        return Result<string>.Success();
                    }
            }
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Rebuilds receipt.Payments from the device pay list. Each device amount is divided by
        /// 100, and its payment type is mapped with SybenoMapper. Payments on the receipt with no
        /// device counterpart are dropped.
        /// </summary>
        static void _addPays(ReceiptModel receipt,SybenoResult result)
        {
            List<PaymentItem> payList = new List<PaymentItem>();
            foreach (var item in result.PayList)
            {
                PaymentItem payment = new PaymentItem
                {
                    Amount = item.Amount / 100,
                    PaymentType = SybenoMapper.GetPaymentType(item.TypeOfPayment),
                    BankId = item.BankaId
                };
                // Only reference data is carried over, taken from the first receipt payment with
                // the same type and amount. If two device payments share a type and amount, both
                // get the reference of that same first match.
                var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                if (receiptPayment != null)
                {
                    payment.ReferansId = receiptPayment.ReferansId;
                    payment.ReferansName = receiptPayment.ReferansName;
                }
                payList.Add(payment);
            }
            receipt.Payments = payList;
        }
        /// <summary>
        /// Returns success without calling the device, so the chains always move past it.
        /// </summary>
        public Result<string> _KeyLock()
        {
            return Result<string>.Success();
        }
        /// <summary>
        /// Returns success without calling the device, so the finally blocks that call it have no
        /// effect on the result.
        /// </summary>
        public Result<string> _KeyUnlock()
        {
            return Result<string>.Success();
        }
        public Result<string> _Login()
        {
            return Result<string>.Success();
        }
        /// <summary>
        /// The status before this step is saved so a cashier abort can restore it. The list is
        /// sorted in place, which changes the order the device receives. An empty list fails after
        /// receiptStatus has already become Payment.
        /// </summary>
        public Result<string> _Payment(ReceiptModel receipt)
        {
            ReceiptStatus step = receiptStatus;
            receiptStatus = ReceiptStatus.Payment;
            receipt.Payments.Sort();
            if (receipt.Payments.Count == 0)
                return Result<string>.Fail(Constants.PaymentNotFound);
            Result<string> result;
            foreach (var item in receipt.Payments)
            {
                // Capability checks run per item as the loop reaches it. A failure here returns
                // after earlier items have already been paid on the device.
                if (item.PaymentType == PaymentType.CreditCard && !cashRegister.HasBankApp)
                {
                    if (!cashRegister.HasBankApp)
                        return Result<string>.Fail(Constants.HasNotBankApp);   
                }
                else if (item.PaymentType == PaymentType.FoodCard && (!cashRegister.HasFoodCardApp && !cashRegister.HasFoodCardApp))
                {
                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                }
                result = null;
                switch (item.PaymentType)
                {
                    case PaymentType.Cash:
                        // Cash and Other each make one device call; a failure returns at once and
                        // leaves earlier payments in place.
                        result = Execute(() => _cashRegister.Cash(item.Amount.ExToCash()));
                        if (!result.Successful || result.IsFail)
                            return result;
                        break;
                    case PaymentType.Other:
                        result = Execute(() => _cashRegister.Veresiye(item.Amount.ExToCash()));
                        if (!result.Successful || result.IsFail)
                            return result;
                        break;
                    case PaymentType.CreditCard:
                        if (!cashRegister.HasBankApp)
                            return Result<string>.Fail(Constants.HasNotBankApp);
                        result = Execute(() => _cashRegister.Bank(item.Amount.ExToCash()));
                        // Only the message "1803" lets the cashier choose. Any other failure
                        // is returned at once.
                        while (!result.Successful || result.IsFail)
                        {
                            if (!result.Message.Equals("1803"))
                                return result;
                            // The receipt's TryAgainBank supplies the cashier's choice. Retry
                            // resends the same amount to the bank. Cash pays the amount in cash
                            // instead. Any other value restores receiptStatus and fails. The loop
                            // runs while the latest attempt fails, so a failed cash fallback with
                            // message 1803 prompts again.
                            BankErrorRefreshType bankErrorRefreshType = receipt.TryAgainBank();
                            if (bankErrorRefreshType == BankErrorRefreshType.Retry)
                            {
                                result = Execute(() => _cashRegister.Bank(item.Amount.ExToCash()));
                            }
                            else if (bankErrorRefreshType == BankErrorRefreshType.Cash)
                            {
                                // The item itself is changed to Cash, so later matching in
                                // _addPays and the caller both see the payment as cash.
                                item.PaymentType = PaymentType.Cash;
                                result = Execute(() => _cashRegister.Cash(item.Amount.ExToCash()));
                            }
                            else
                            {
                                receiptStatus = step;
                                return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                            }
                        }
                        break;
                    case PaymentType.ExternalCreditCard:
                        // ExternalCreditCard uses the same Bank call but has no HasBankApp check
                        // and no retry loop.
                        result = Execute(() => _cashRegister.Bank(item.Amount.ExToCash()));
                        if (!result.Successful || result.IsFail)
                            return result;
                        break;        
                    case PaymentType.FoodCard:
                        if (!cashRegister.HasFoodCardApp)
                            return Result<string>.Fail(Constants.HasNotFoodCardApp);
                        // BankId is narrowed to ushort for the device call; food card and external
                        // food card payments are sent the same way.
                        result = Execute(() => _cashRegister.FoodCard(item.Amount.ExToCash(), (ushort)item.BankId));
                        if (!result.Successful || result.IsFail)
                            return result;
                        break;
                    case PaymentType.ExternalFoodCard:
                        if (!cashRegister.HasFoodCardApp)
                            return Result<string>.Fail(Constants.HasNotFoodCardApp);
                        result = Execute(() => _cashRegister.FoodCard(item.Amount.ExToCash(), (ushort)item.BankId));
                        if (!result.Successful || result.IsFail)
                            return result;
                        break;
                    default:
                        return Result<string>.Fail(string.Format(Constants.PaynemtTypeNotSupported,item.PaymentType.ToString()));
                }
            }
            return Result<string>.Success();
        }
        /// <summary>
        /// Calls func up to tryCount times and stops at the first success. Every caller here uses
        /// the default of 1, so each payment call is a single attempt. A failure message is taken
        /// from the last attempt.
        /// </summary>
        Result<string> Execute(Func<SybenoResult> func, int tryCount = 1)
        {
            SybenoResult result = null;
            for (int i = 0; i < tryCount; i++)
            {
                result = func();
                if (result.IsSuccess)
                    break;
            }
            if (result != null && result.IsSuccess)
                return Result<string>.Success();
            return Result<string>.Fail(result.Message);
        }
        /// <summary>
        /// Items are numbered from 0 in list order. Quantity is multiplied by KaclaCarpilir and
        /// cast to uint; for example, 1.5 with KaclaCarpilir 1000 is sent as 1500. The barcode is
        /// sent only when PrintBarcode is set. The first failing item stops the loop, and items
        /// already added stay on the device.
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            ushort num = 0;//sıra
            foreach (var item in receipt.Items)
            {
                var result = _cashRegister.AddPRoduct(num, item.DepId, item.Price.ExToCash(), (uint)(item.Quantity * item.KaclaCarpilir),item.Name, cashRegister.PrintBarcode ? item.Barcode : "",item.Tartilabilir,(int)item.DiscountTotal.ExToCash(), item.KacaBolunur);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                num++;
            }
            // Called once after all items; a failure here fails the step even though every item
            // was accepted.
            var resultbatch = _cashRegister.PrintBatch("Ürün");
            if (!resultbatch.IsSuccess)
                return Result<string>.Fail(resultbatch.Message);
            return Result<string>.Success();
        }
        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            // Receipts and all three despatch types start as the same GENEL ticket.
            if (receipt.ReceiptType.In(ReceiptType.Receipt, ReceiptType.Despatch, ReceiptType.EArchiveDespatch, ReceiptType.EDespatch))
            {
                var result = _cashRegister.FisBaslat(TTicketType.GENEL);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                // Every successful start path takes DocumentID from the device reference number,
                // reports it through the optional callback and sets the status to StartDocument.
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            else if(receipt.ReceiptType == ReceiptType.Invoice)
            {
                SybenoResult result;
                // An 11-character tax number goes in the third argument and any other length in
                // the fourth. For example, "12345678901" fills the third argument, while a
                // 10-character number fills the fourth.
                if (receipt.TaxNumber.Length == 11)
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, receipt.InvoiceNumber, receipt.TaxNumber, "");
                else
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, receipt.InvoiceNumber, "", receipt.TaxNumber);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            else if(receipt.ReceiptType == ReceiptType.EInvoice)
            {
                SybenoResult result;
                if (receipt.TaxNumber.Length == 11)
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, receipt.InvoiceNumber, receipt.TaxNumber, "");
                else
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, receipt.InvoiceNumber, "", receipt.TaxNumber);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            else if(receipt.ReceiptType.In(ReceiptType.EArciveInvoice))
            {
                SybenoResult result;
                if (receipt.TaxNumber.Length == 11)
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, receipt.InvoiceNumber, receipt.TaxNumber, "");
                else
                    result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, receipt.InvoiceNumber, "", receipt.TaxNumber);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            else if(receipt.ReceiptType == ReceiptType.FoodCard)
            {
                // FoodCard receipts start a YEMEK_KARTI ticket instead of GENEL.
                var result = _cashRegister.FisBaslat(TTicketType.YEMEK_KARTI);
                if (!result.IsSuccess)
                    return Result<string>.Fail(result.Message);
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
            // Any other type, including Expense when it arrives through
            // CancelReceipt(ReceiptModel), fails without a device call.
            return Result<string>.Fail("Fiş tipi bulunamadı");
        }
    }
}
