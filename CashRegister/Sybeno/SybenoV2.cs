/*
 * Wraps one SybenoDLL device behind the register interface. Each public operation calls one
 * device method and turns its SybenoResult into a Result<string>, and most of them set isInit
 * when the call succeeds. Printing a sale or an account payment runs document steps in a fixed
 * order: close any document left open, start a document of the receipt's type, send items or
 * customer details, the subtotal discount and payments, then end the receipt and close it. Two
 * fields are shared across calls: LastDocumnetIsSuccesFull decides whether to look for an
 * unfinished receipt first, and isInit decides whether Init must pair again. The device's payment
 * list, receipt number and Z number are written back into the ReceiptModel.
 */
using CashRegister.Abstract;
using GMPSmartDLLNet;
using Extensions;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Sybeno
{
public class SybenoV2 : ACashRegister, ICashRegister, ICashRegisterPrivate {
    /// <summary>
    /// The single device wrapper, created in the constructor from the serial number, IP and PAX
    /// flag; every device call in the class goes through it.
    /// </summary>
    SybenoDLL _cashRegister;
    /// <summary>
    /// Fills in a fixed default supervisor password when none is set, because the drawer, report
    /// and setting calls all pass it to the device. PAX is true only when the model name is PAX in
    /// any letter case, e.g. "pax" or "Pax".
    /// </summary>
    public SybenoV2(CashRegisterModel cashRegister) : base(cashRegister) {
        if (cashRegister.LoginModel.SupervisorPassword.ExEmpty()) {
            cashRegister.LoginModel.SupervisorPassword = "0000";
        }
        PAX = cashRegister.Model.ToUpper() == "PAX";
        _cashRegister = new SybenoDLL(cashRegister.SerialNumber, cashRegister.Ip, PAX);
    }
    /// <summary>
    /// Tracks the current document: StartDocument once a document opens, Payment while payments are
    /// sent, and None again once the device returns its payment list.
    /// </summary>
    ReceiptStatus receiptStatus = ReceiptStatus.None;
    bool PAX = false;
    bool isInit = false;
    /// <summary>
    /// Starts false, so the first print after creation checks for an unfinished receipt and closes
    /// any open document. A print chain sets it to the Result's success when it returns without
    /// throwing, and sets it false when an exception escapes.
    /// </summary>
    bool LastDocumnetIsSuccesFull = false;
    /// <summary>
    /// Pairs, runs the login step and locks the keys, in that order. After a success, later calls
    /// return at once. Most successful device calls below also set isInit, so after any of them
    /// Init skips pairing.
    /// </summary>
    public Result<string> Init() {
        if (isInit) {
            return Result<string>.Success();
        }
        var result = _Pair().Execute(_Login)
                            .Execute(KeyLock);
        if (result.Successful) {
            isInit = true;
        }
        return result;
    }
    public Result<string> PrintReceipt(ReceiptModel receipt) {
        // Expense receipts are not sent to the device and report success.
        if (receipt.ReceiptType.In(ReceiptType.Expense)) {
            return Result<string>.Success();
        }
        if (!isInit) {
            var init = Init();
            if (!init.Successful) {
                return Result<string>.Fail(init.Message);
            }
        }
        // After a first or failed document, the device is asked whether a receipt with this
        // DocumentID and total was left unfinished. If it reports payments, they are copied into
        // the receipt and success is returned without printing a new receipt.
        if (!LastDocumnetIsSuccesFull) {
            var lastReceiptResult = _CheckLastReceipt(receipt);
            if (lastReceiptResult.IsSuccess) {
                if (!lastReceiptResult.PayList.ExEmptyList()) {
                    _addPays(receipt, lastReceiptResult);
                    return Result<string>.Success();
                }
            }
        }
        // Cleared before printing so that _StartDocument can fill in the device's reference
        // number.
        receipt.DocumentID = "";
        try {
            // Payments follow the items and subtotal discount, and _EndReceipt reads back the
            // receipt and Z numbers before _CloseDocument runs.
            var result = _HasOpenedDocumentClose().Execute(_StartDocument, receipt)
                                      .Execute(_SendItem, receipt)
                                      .Execute(_SendTotalDiscount, receipt)
                                      .Execute(_Payment, receipt)
                                      .Execute(_EndReceipt, receipt)
                                      .Execute(_CloseDocument, receipt);
            LastDocumnetIsSuccesFull = result.Successful;
            return result;
        }
        catch (Exception ex) {
            // An exception leaves the flag false, so the next print checks for an unfinished
            // receipt and closes any open document first.
            LastDocumnetIsSuccesFull = false;
            throw ex;
        }
    }
    public Result<string> PrintPay(ReceiptModel receipt) {
        if (!isInit) {
            var init = Init();
            if (!init.Successful) {
                return Result<string>.Fail(init.Message);
            }
        }
        try {
            // Setting the type to Pay makes _StartDocument open a TCariHesap document; the
            // caller's receipt keeps this type afterwards.
            receipt.ReceiptType = ReceiptType.Pay;
            // Same chain as a sale, except that customer details from _printPayCustomerInfo
            // replace the items and the discount.
            var result = _HasOpenedDocumentClose().Execute(_StartDocument, receipt)
                                      .Execute(_printPayCustomerInfo, receipt)
                                      .Execute(_Payment, receipt)
                                      .Execute(_EndReceipt, receipt)
                                      .Execute(_CloseDocument, receipt);
            LastDocumnetIsSuccesFull = result.Successful;
            return result;
        }
        catch (Exception ex) {
            LastDocumnetIsSuccesFull = false;
            throw ex;
        }
    }
    Result<string> _printPayCustomerInfo(ReceiptModel receipt) {
        // Sends the total together with the company name, TCKN, VKN and the old invoice number and
        // date in a single call.
        var result = _cashRegister.PrintPay(receipt.Total.ExToCash(), receipt.CompanyName, receipt.TCKN, receipt.VKN, receipt.OldInvoiceNo, receipt.OldInvoiceDate);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else
            return Result<string>.Fail(result.Message);
    }
    SybenoResult _CheckLastReceipt(ReceiptModel receipt) {
        // DocumentID is parsed as a long and cast to ulong. On failure the device is pinged once
        // and the same query is repeated, and the second answer is returned whatever it is.
        var result = _cashRegister.BitmemisFisVarmi((ulong)receipt.DocumentID.ToLong(), receipt.Total.ExToCash());
        if (!result.IsSuccess) {
            _Ping();
            result = _cashRegister.BitmemisFisVarmi((ulong)receipt.DocumentID.ToLong(), receipt.Total.ExToCash());
        }
        return result;
    }
    public Result<string> _HasOpenedDocumentClose() {
        if (!LastDocumnetIsSuccesFull) {
            // Runs only while the last document is not marked done; the device's AcikFisVarsaKApat
            // is called with an empty string.
            var result = _cashRegister.AcikFisVarsaKApat("");
            if (result.IsSuccess) {
                isInit = true;
                return Result<string>.Success();
            }
            else {
                return Result<string>.Fail(result.Message);
            }
        }
        else {
            return Result<string>.Success();
        }
    }
    public Result<string> CancelReceipt(string documentID) {
        // Cancels through FisIptal(0) on the device and sets isInit on success.
        var result = _cashRegister.FisIptal(0);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else
            return Result<string>.Fail(result.Message);
    }
    /// <summary>
    /// Opens a document of the receipt's type and sends its items, then cancels it and closes the
    /// document.
    /// </summary>
    public Result<string> CancelReceipt(ReceiptModel receipt) {
        receipt.DocumentID = "";
        try {
            var result = _HasOpenedDocumentClose().Execute(_StartDocument, receipt)
                                                  .Execute(_SendItem, receipt);
            if (result.Successful) {
                result = CancelReceipt(receipt.DocumentID);
                if (result.Successful) {
                    return _CloseDocument(receipt);
                }
            }
            return result;
        }
        catch (Exception ex) {
            throw ex;
        }
    }
    public Result<string> LoadSetting(SettingModel setting) {
        // Passes the settings together with the register limit and supervisor password taken from
        // the register model.
        var result = _cashRegister.LoadSetting(setting, cashRegister.CashRegisterLimit.ExToCash(), cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }

    }
    public Result<string> _Ping() {
        // _CheckLastReceipt uses this to reach the device again before its second query.
        var result = _cashRegister.PingEco();
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    /// <summary>
    /// Makes no device call and always succeeds.
    /// </summary>
    public Result<string> _SetModeSale() {
        return Result<string>.Success();
    }
    Result<string> _SendTotalDiscount(ReceiptModel receipt) {
        // A zero subtotal discount sends nothing; otherwise its cash value is cast to int and sent
        // through AltIndirim.
        if (receipt.SubDiscountTotal == 0) {
            return Result<string>.Success();
        }
        var result = _cashRegister.AltIndirim((int)receipt.SubDiscountTotal.ExToCash());
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> _Pair() {
        // Pairs with the device through Esles, passing the PAX flag; Init runs this step first.
        var result = _cashRegister.Esles(false, null, PAX);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }


    public Result<string> CashDrawerOpen() {
        // Needs the supervisor password; unlike most calls here, success does not set isInit.
        var result = _cashRegister.CashDrawerOpen(cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess)
            return Result<string>.Success();
        return Result<string>.Fail(result.Message);
    }
    public Result<string> XReport() {
        // Each report passes one FunctionFlags value and the supervisor password; the X, Z, last Z
        // copy and bank day-end reports differ only in that flag.
        var result = _cashRegister.Raporlar(FunctionFlags.GMP_EXT_DEVICE_FUNC_BIT_X_RAPOR, cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> ZEndReportcopy() {
        var result = _cashRegister.Raporlar(FunctionFlags.GMP_EXT_DEVICE_FUNC_EKU_RAPOR_SON_KOPYA, cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> ZReport() {
        var result = _cashRegister.Raporlar(FunctionFlags.GMP_EXT_DEVICE_FUNC_BIT_Z_RAPOR, cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate) {
        // The date-range form passes flag value 2, zero Z numbers, true and both dates; the
        // number-range form below passes the same flag with the two Z numbers and no dates.
        var result = _cashRegister.Raporlar((FunctionFlags)2, cashRegister.LoginModel.SupervisorPassword, 0, 0, true, startDate, endDate);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }

    }
    public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber) {
        var result = _cashRegister.Raporlar((FunctionFlags)2, cashRegister.LoginModel.SupervisorPassword, startZNumber, endZNumber);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }

    }
    public Result<string> BankReport() {
        var result = _cashRegister.Raporlar(FunctionFlags.GMP_EXT_DEVICE_FUNC_BIT_BANKA_GUN_SONU, cashRegister.LoginModel.SupervisorPassword);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> _CloseDocument(ReceiptModel receipt) {
        // Closes the document with argument 0; every print chain ends with this step.
        var result = _cashRegister.CloseDocument(0);
        if (result.IsSuccess) {
            isInit = true;
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    /// <summary>
    /// Makes no device call and always succeeds.
    /// </summary>
    public Result<string> _GetOpenDocument() {
        return Result<string>.Success();
    }
    public Result<string> _EndReceipt(ReceiptModel receipt) {
        // ZNumber and ReceiptNumber are copied from the wrapper before the result is checked, so
        // they reach the receipt even when ending fails.
        SybenoResult result = _cashRegister.EndReceipt(receipt.Notes);
        receipt.ZNumber = _cashRegister.ZNumber;
        receipt.ReceiptNumber = _cashRegister.ReceiptNumber;
        if (result.IsSuccess) {
            // When the device returns its own payment list, that list replaces receipt.Payments
            // and the status goes back to None.
            if (!result.PayList.ExEmptyList()) {
                _addPays(receipt, result);
                receiptStatus = ReceiptStatus.None;
                return Result<string>.Instance(true, "", null);
            }
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }

    /// <summary>
    /// Builds a new payment list from the device's payments and replaces receipt.Payments with it.
    /// Amounts are divided by 100, so 5000 becomes 50. A QR payment counts as credit card when its
    /// bank id is above zero and as cash otherwise. ReferansId and ReferansName come from the first
    /// existing payment with the same type and amount, so two cash payments of 50 both take the
    /// first one's reference.
    /// </summary>
    static void _addPays(ReceiptModel receipt, SybenoResult result) {
        var payments = new List<PaymentItem>();
        foreach (var pay in result.PayList) {
            var payment = new PaymentItem {
                Amount = pay.Amount / 100,
                PaymentType = SybenoMapper.GetPaymentType(pay.TypeOfPayment),
                BankId = pay.BankaId,
            };
            if (payment.PaymentType == PaymentType.Qr) {
                if (payment.BankId > 0) {
                    payment.PaymentType = PaymentType.CreditCard;
                }
                else {
                    payment.PaymentType = PaymentType.Cash;
                }
            }
            var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
            if (receiptPayment != null) {
                payment.ReferansId = receiptPayment.ReferansId;
                payment.ReferansName = receiptPayment.ReferansName;
            }
            payments.Add(payment);
        }
        receipt.Payments = payments;
    }
    public Result<string> KeyLock() {
        // Locks the keys on the device; Init runs this step last. Neither key call sets isInit.
        var result = _cashRegister.KeyLock();
        if (!result.IsSuccess) {
            return Result<string>.Fail(result.Message);
        }
        else {
            return Result<string>.Success();
        }
    }

    public Result<string> KeyUnlock() {
        var result = _cashRegister.KeyUnLock();
        if (!result.IsSuccess) {
            return Result<string>.Fail(result.Message);
        }
        else {
            return Result<string>.Success();
        }
    }

    /// <summary>
    /// Makes no device call and always succeeds, so Init's chain passes straight through it.
    /// </summary>
    public Result<string> _Login() {
        return Result<string>.Success();
    }
    /// <summary>
    /// Sends each payment in sorted order. For every type except credit card, it stops at the first
    /// failure. The previous status is saved so it can be restored when the cashier stops retrying
    /// a bank payment.
    /// </summary>
    public Result<string> _Payment(ReceiptModel receipt) {
        var oldR = receiptStatus;
        receiptStatus = ReceiptStatus.Payment;
        // Sort uses PaymentItem's own ordering and reorders the caller's list in place.
        receipt.Payments.Sort();
        // An empty list fails with PaymentNotFound, after the status has already been set to
        // Payment.
        if (receipt.Payments.Count == 0) {
            return Result<string>.Fail(Constants.PaymentNotFound);
        }
        foreach (var item in receipt.Payments) {
            // Credit card and food card payments fail before any device call when the register has
            // no bank or food card application.
            if (item.PaymentType == PaymentType.CreditCard && !cashRegister.HasBankApp) {
                if (!cashRegister.HasBankApp) {
                    return Result<string>.Fail(Constants.HasNotBankApp);
                }
            }
            if (item.PaymentType == PaymentType.FoodCard && !cashRegister.HasFoodCardApp) {
                if (!cashRegister.HasFoodCardApp) {
                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                }
            }
            Result<string> r = null;
            switch (item.PaymentType) {
            case PaymentType.Cash:
                // Cash goes to Cash and Other goes to Veresiye. A failed or IsFail result is
                // returned as it is, and later payments are not sent.
                r = Execute(() => _cashRegister.Cash(item.Amount.ExToCash()));
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            case PaymentType.Other:
                r = Execute(() => _cashRegister.Veresiye(item.Amount.ExToCash()));
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            case PaymentType.CreditCard:
                if (!cashRegister.HasBankApp) {
                    return Result<string>.Fail(Constants.HasNotBankApp);
                }
                // With BankaAQYolla, the bank id and installment count are sent; otherwise only
                // the installment count is.
                r = Execute(() => {
                    if (receipt.BankaAQYolla) {
                        return _cashRegister.Bank(item.Amount.ExToCash(), (ushort)item.BankId, item.TaksitSayisi);
                    }
                    else {
                        return _cashRegister.Bank(item.Amount.ExToCash(), taksitSayisi: item.TaksitSayisi);
                    }
                });

                // While the device message contains 2085 or 1803, TryAgainBank is asked what to
                // do. Bank retries the payment, and Cash turns this payment into cash and pays it.
                // Any other answer, or no callback at all, restores the old status and fails: with
                // the device message when there is no callback, and with a fixed message
                // otherwise.
                while ((!r.Successful || r.IsFail) && (r.Message.Contains("2085") || r.Message.Contains("1803"))) {
                    var refresh = receipt.TryAgainBank?.Invoke(r.Message);
                    if (refresh == BankErrorRefreshType.Bank) {
                        // The retry always sends the bank id, whether or not BankaAQYolla is set.
                        r = Execute(() => _cashRegister.Bank(item.Amount.ExToCash(), (ushort)item.BankId, item.TaksitSayisi));

                    }
                    else if (refresh == BankErrorRefreshType.Cash) {
                        // The type change stays on the item, so the receipt records this payment
                        // as cash.
                        item.PaymentType = PaymentType.Cash;
                        r = Execute(() => _cashRegister.Cash(item.Amount.ExToCash()));
                    }
                    else {
                        receiptStatus = oldR;
                        if (receipt.TryAgainBank == null) {
                            return Result<string>.Fail(r.Message);
                        }
                        else {
                            return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                        }
                    }
                }
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            case PaymentType.ExternalCreditCard:
                // External card payments go to Bank with zero bank id and zero installments.
                r = Execute(() => _cashRegister.Bank(item.Amount.ExToCash(), 0, 0));
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            case PaymentType.FoodCard:
                if (!cashRegister.HasFoodCardApp) {
                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                }
                // FoodCard and ExternalFoodCard both send the amount with the bank id to FoodCard.
                r = Execute(() => _cashRegister.FoodCard(item.Amount.ExToCash(), (ushort)item.BankId));
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            case PaymentType.ExternalFoodCard:
                if (!cashRegister.HasFoodCardApp) {
                    return Result<string>.Fail(Constants.HasNotFoodCardApp);
                }
                r = Execute(() => _cashRegister.FoodCard(item.Amount.ExToCash(), (ushort)item.BankId));
                if (!(r.Successful && !r.IsFail)) {
                    return r;
                }
                break;
            default:
                // Any other payment type fails with PaynemtTypeNotSupported filled in with the
                // type name.
                return Result<string>.Fail(string.Format(Constants.PaynemtTypeNotSupported, item.PaymentType.ToString()));
            }
        }
        return Result<string>.Success();
    }
    /// <summary>
    /// Calls func up to tryCount times and stops at the first success; every call in this class
    /// uses the default of one try. Only the last result is turned into a Result&lt;string&gt;.
    /// </summary>
    Result<string> Execute(Func<SybenoResult> func, int tryCount = 1) {
        SybenoResult result = null;
        for (int i = 0; i < tryCount; i++) {
            result = func();
            if (result.IsSuccess) {
                break;
            }
        }
        if (result != null && result.IsSuccess) {
            return Result<string>.Success();
        }
        else {
            return Result<string>.Fail(result.Message);
        }
    }
    public Result<string> _SendItem(ReceiptModel receipt) {
        // Item index counts up from 0 and is sent with each product.
        ushort i = 0;
        foreach (var item in receipt.Items) {
            // Quantity is multiplied by KaclaCarpilir and cast to uint, so 1.5 times 1000 gives
            // 1500. The barcode is sent only when PrintBarcode is set, and the item discount goes
            // as an int of its cash value. The first failed item stops the loop.
            var result = _cashRegister.AddPRoduct(i, item.DepId, item.Price.ExToCash(), (uint)(item.Quantity * item.KaclaCarpilir), item.Name, cashRegister.PrintBarcode ? item.Barcode : "", item.Tartilabilir, (int)item.DiscountTotal.ExToCash(), item.KacaBolunur);
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            i++;
        }
        // PrintBatch runs once, after every item has been added.
        var result1 = _cashRegister.PrintBatch("Ürün");
        if (!result1.IsSuccess) {
            return Result<string>.Fail(result1.Message);
        }
        return Result<string>.Success();
    }
    /// <summary>
    /// Opens a document that matches the receipt type. On success, each branch stores the device's
    /// ReferansNumarasi as DocumentID, passes it with Url to ReceiptDocumentNumberSet when that is
    /// set, and marks the status StartDocument.
    /// </summary>
    public Result<string> _StartDocument(ReceiptModel receipt) {
        // A Receipt opens a TProcessSale ticket; the despatch types open a delivery note below.
        if (receipt.ReceiptType.In(ReceiptType.Receipt)) {
            var result = _cashRegister.FisBaslat(TTicketType.TProcessSale);
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType == ReceiptType.Pay) {
            var result = _cashRegister.FisBaslat(TTicketType.TCariHesap);
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType == ReceiptType.Invoice) {
            SybenoResult result;
            // A TaxNumber of exactly 11 characters goes in the third argument and any other length
            // in the fourth, so a 10-character number goes fourth. The e-invoice and e-archive
            // branches below follow the same rule.
            if (receipt.TaxNumber.Length == 11) {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, receipt.InvoiceNumber, receipt.TaxNumber, "");
            }
            else {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, receipt.InvoiceNumber, "", receipt.TaxNumber);
            }
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType == ReceiptType.EInvoice) {
            SybenoResult result;
            if (receipt.TaxNumber.Length == 11) {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, receipt.InvoiceNumber, receipt.TaxNumber, "");
            }
            else {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, receipt.InvoiceNumber, "", receipt.TaxNumber);
            }

            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType.In(ReceiptType.EArciveInvoice)) {
            SybenoResult result;
            if (receipt.TaxNumber.Length == 11) {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, receipt.InvoiceNumber, receipt.TaxNumber, "");
            }
            else {
                result = _cashRegister.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, receipt.InvoiceNumber, "", receipt.TaxNumber);
            }

            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType.In(ReceiptType.Despatch, ReceiptType.EDespatch, ReceiptType.EArchiveDespatch)) {
            // Uses TCKN, or VKN when TCKN is empty.
            var tckn = receipt.TCKN.ExEmpty() ? receipt.VKN : receipt.TCKN;
            var result = _cashRegister.IrsaliyeBaslat(receipt.InvoiceSerialNumber,
                                                       receipt.InvoiceSerialCode,
                                                       tckn, //TCKN
                                                       receipt.CompanyName,
                                                       receipt.CustomerAddress, //Adres
                                                       "11111111111", //Alıcı Vergi Dairesi
                                                       "receipt DriverName", //Sürücü Adı Soyadı
                                                       "25 NN 100");//Plaka
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        else if (receipt.ReceiptType == ReceiptType.FoodCard) {
            // Meal-card receipts open a TYemekceki ticket.
            var result = _cashRegister.FisBaslat(TTicketType.TYemekceki);
            if (!result.IsSuccess) {
                return Result<string>.Fail(result.Message);
            }
            else {
                receipt.DocumentID = _cashRegister.ReferansNumarasi.ToString();
                receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
                receiptStatus = ReceiptStatus.StartDocument;
                return Result<string>.Success();
            }
        }
        // Any receipt type not matched above fails with a fixed message.
        return Result<string>.Fail("Fiş tipi bulunamadı");
    }

    /// <summary>
    /// Makes no device call and always succeeds.
    /// </summary>
    public Result<string> GetInfo() {
        return Result<string>.Success();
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
