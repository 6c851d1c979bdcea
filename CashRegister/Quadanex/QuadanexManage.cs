/*
 * Drives a fiscal cash register through a native communicator (DLL): it opens a serial or TCP
 * link, pairs, logs the cashier in and switches the device mode before any document or report
 * command. Every command goes through one shared TranParams buffer: a method sets the request tag,
 * builds fresh request and response members, fills the request and calls Execute. Execute
 * reconnects if needed, then retries _run, which sends the command and reads back the device's
 * transaction status. A receipt runs in a fixed order: cancel any document left open, open a new
 * one, send all item lines in one batch, send each payment, print notes and close.
 */
using Extensions;
using IntegrationHub;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace CashRegister.Quadanex
{
    /// <summary>
    /// Keeps one connection's state across calls (buffer, login result, current mode, last document
    /// status), so a single instance serves one register and its calls must not overlap.
    /// </summary>
    public class QuadanexManage : CashRegister.Abstract.ACashRegister, ICashRegister, ICashRegisterPrivate, IDetailedFiscalReport
    {
        /// <summary>
        /// Shared request/response buffer; every command overwrites it, so response values such as
        /// ReceiptNum must be read before the next command is built.
        /// </summary>
        TranParams _tranPrms;
        /// <summary>
        /// Cached result of the last _Login; _SetModeSale only logs in again when this is null or
        /// failed.
        /// </summary>
        Result<string> login;
        /// <summary>
        /// Mode last set successfully through _setModeX; starts null, so the first IsConnect or
        /// _SetModeSale always sends a mode change.
        /// </summary>
        string _ercMode;
        public bool isInit = false;

        /// <summary>
        /// Last transaction status reported by the device; _run only overwrites it when the
        /// response carries a positive value, so it can hold a status from an earlier command.
        /// </summary>
        EM_TranStatus status = EM_TranStatus.Tran_Doc_Closed;
        public QuadanexManage(CashRegisterModel cashRegister) : base(cashRegister)
        {
            // The buffer must exist before any command, because every command method writes into
            // its fields.
            _tranPrms = new TranParams();
        }
        public Result<string> Init()
        {
            // Once isInit is set, later calls skip reconnecting and pairing.
            if (isInit) return Result<string>.Success();
            // Pairing is attempted only after the port connects and answers the echo in
            // _ConnectToPort.
            return _ConnectToPort().Execute(_Pair);
        }

        #region Fis basimi
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            // Connects if needed and puts the device into mode "02", the mode _SetModeSale
            // requests, before any document command.
            if (!IsConnect("02"))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            // Also makes sure a successful login exists, which IsConnect does not check.
            if (!_SetModeSale().Successful)
            {
                return Result<string>.Fail("Kasa modu değiştirilemedi");
            }            
            // Cleared so a failed run leaves no number from an earlier receipt; _StartDocument
            // fills it from the device response.
            receipt.DocumentID = "";
            try
            {              
                // Steps are chained through the Result's Execute in this order: cancel any open
                // document, open the document, send the item batch, send payments, then print
                // notes and close.
                return _HasOpenedDocumentCloseX(receipt)
                    .Execute(_StartDocument, receipt)
                    .Execute(_SendItem, receipt)
                    .Execute(_Payment, receipt)
                    .Execute(_EndReceipt, receipt);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Builds every item line into one batch request, so the whole basket goes to the device in
        /// a single command. Example: two items, one with a line discount, plus a receipt discount
        /// give four lines and BatchItemsCount "4".
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_BatchTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            List<BatchTranItem> batchTranItems = new List<BatchTranItem>();
            // Each item yields one "A2" line, followed by an "A4" line carrying its own discount
            // when DiscountTotal is positive.
            foreach (ReceiptItem item in receipt.Items)
            {
                //Ürünün normal prosesi
                BatchTranItem lineItem = new BatchTranItem();
                lineItem.ProcessType = "A2";
                // Department is zero-padded to two digits, e.g. DepId 5 becomes "05".
                lineItem.DepartId = item.DepId.ToString().PadLeft(2, '0');
                lineItem.PLUId = item.PluId.ToString();
                lineItem.NONTAXId = string.Empty;
                lineItem.CollId = "00";
                // Quantity is scaled by 1000 before it is formatted and zero-padded to eight
                // characters; a five-character result gets three leading zeros.
                lineItem.Quantity = Extensions.Extensions.ExMid((item.Quantity * 1000).ToString(), 1, 8).PadLeft(8, '0');
                lineItem.Barcode = Extensions.Extensions.ExMid(item.Barcode, 1, 13);
                lineItem.Rate = string.Empty;
                lineItem.ItemName = Extensions.Extensions.ExMid(item.Name, 1, 13); 
                // Amounts go through ExToCash, then ExMid to 12 characters, then zero-padding to
                // 12, the same format used for prices, discounts and payments.
                lineItem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Total).ToString(), 1, 12).PadLeft(12, '0');
                lineItem.TranId = string.Empty;
                lineItem.FreeText = string.Empty;
                lineItem.UnitPrice = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Price).ToString(), 1, 12).PadLeft(12, '0');
                batchTranItems.Add(lineItem);

                // The discount line follows its item directly; it keeps the item's department and
                // leaves product fields empty.
                if (item.DiscountTotal > 0)
                {
                    //Urunun acik indirim proseci
                    lineItem = new BatchTranItem();
                    lineItem.ProcessType = "A4";
                    lineItem.DepartId = item.DepId.ToString().PadLeft(2, '0');
                    lineItem.PLUId = string.Empty;
                    lineItem.NONTAXId = string.Empty;
                    lineItem.CollId = "00";
                    lineItem.Quantity = string.Empty;
                    lineItem.Barcode = string.Empty;
                    lineItem.Rate = string.Empty;
                    lineItem.ItemName = string.Empty;
                    lineItem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.DiscountTotal).ToString(), 1, 12).PadLeft(12, '0');
                    lineItem.TranId = string.Empty;
                    lineItem.FreeText = string.Empty;
                    lineItem.UnitPrice = string.Empty;
                    batchTranItems.Add(lineItem);
                }
            }
            // A receipt with no items sends nothing and fails; the receipt-level discount is only
            // added when at least one item line exists.
            if(!batchTranItems.ExEmptyList())
            {
                // A receipt-level discount is appended last with department "00", after all item
                // lines.
                if(receipt.SubDiscountTotal>0)
                {
                    var lineItem = new BatchTranItem();
                    lineItem.ProcessType = "A4";
                    lineItem.DepartId = "00";
                    lineItem.PLUId = string.Empty;
                    lineItem.NONTAXId = string.Empty;
                    lineItem.CollId = "00";
                    lineItem.Quantity = string.Empty;
                    lineItem.Barcode = string.Empty;
                    lineItem.Rate = string.Empty;
                    lineItem.ItemName = string.Empty;
                    lineItem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(receipt.SubDiscountTotal).ToString(), 1, 12).PadLeft(12, '0');
                    lineItem.TranId = string.Empty;
                    lineItem.FreeText = string.Empty;
                    lineItem.UnitPrice = string.Empty;
                    batchTranItems.Add(lineItem);
                }

                StringBuilder detail = new StringBuilder();
                foreach(var item in batchTranItems)
                {
                    // Lines are serialized by Utils.BatchTranItemString and concatenated in list
                    // order, so the device receives them in the order built above.
                    detail.Append(Utils.BatchTranItemString(item));
                }
                // Two line feeds end the batch detail.
                detail.Add(Constants.vbLf).Add(Constants.vbLf);


                _tranPrms.reqMem.BatchItemsCount = batchTranItems.Count.ToString();
                _tranPrms.reqMem.BatchItemsDetail = detail.ToString();
               
                return Execute(nameof(_SendItem));
            }
            return Result<string>.Fail("Ürünler kasaya gönderilemedi");
        }

        /// <summary>
        /// Logs in first when there is no successful cached login, then switches to mode "02" only
        /// if another mode was last requested.
        /// </summary>
        public Result<string> _SetModeSale()
        {
            if(login==null || !login.Successful)
            {
                _Login();
                if (login == null || !login.Successful)
                {
                    return Result<string>.Fail("Kasa login olamıyor / Kasayı kontrol ediniz");
                }
            }
            if(_ercMode!="02")
            {
                return _setMode();
            }
            return Result<string>.Success();            
        }

        /// <summary>
        /// Maps the receipt type to the device document type; e-invoice and e-archive use a fixed
        /// serial "0000001", other invoice-like types pass InvoiceNumber, and Expense sends no tax
        /// number.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_OpenDocument;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            switch(receipt.ReceiptType)
            {
                case ReceiptType.EInvoice:
                    _tranPrms.reqMem.DocumentType = "02";
                    _tranPrms.reqMem.BillSerialNo = "0000001";
                    _tranPrms.reqMem.Vkn = receipt.TaxNumber;
                    break;
                case ReceiptType.Invoice:
                    _tranPrms.reqMem.DocumentType = "01";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    _tranPrms.reqMem.Vkn = receipt.TaxNumber;
                    break;
                case ReceiptType.Despatch:
                    _tranPrms.reqMem.DocumentType = "0C";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    _tranPrms.reqMem.Vkn = receipt.TaxNumber;
                    break;
                case ReceiptType.EArciveInvoice:
                    _tranPrms.reqMem.DocumentType = "03";
                    _tranPrms.reqMem.BillSerialNo = "0000001";
                    _tranPrms.reqMem.Vkn = receipt.TaxNumber;
                    break;
                case ReceiptType.Expense:
                    _tranPrms.reqMem.DocumentType = "0B";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    break;
                default:                
                    // FoodCard has no case of its own; every other type not listed above is sent
                    // as "00".
                    if (receipt.ReceiptType == ReceiptType.FoodCard)
                    {
                        _tranPrms.reqMem.DocumentType = "04";
                    }                        
                    else
                    {
                        _tranPrms.reqMem.DocumentType = "00";
                    }                        
                    break;
            }
            var result = Execute(nameof(_StartDocument));
            // Runs even when opening failed, copying whatever receipt and Z numbers are in the
            // response buffer.
            _setDocumentId(receipt);
            return result;
        }

        void _setDocumentId(ReceiptModel receipt)
        {
            // Response strings go through Constants.CInt_ with 0 as the second argument; the ID is
            // Z number, a dash, receipt number, e.g. Z 12 and receipt 34 give "12-34".
            receipt.ReceiptNumber = Constants.CInt_(_tranPrms.rspMem.ReceiptNum, 0);
            receipt.ZNumber = Constants.CInt_(_tranPrms.rspMem.ZNum, 0);
            receipt.DocumentID = receipt.ZNumber + "-" + receipt.ReceiptNumber;            
            // The callback gets the new ID and the receipt URL, if a handler is set.
            receipt.ReceiptDocumentNumberSet?.Invoke(receipt.DocumentID, receipt.Url);
        }       

        /// <summary>
        /// Payments are sent one command each, in list order; the first failure stops the loop and
        /// is returned. An empty list succeeds without any device command.
        /// </summary>
        public Result<string> _Payment(ReceiptModel receipt)
        {
            foreach (PaymentItem item in receipt.Payments)
            {
                switch (item.PaymentType)
                {                    
                    case PaymentType.Cash:
                        var result = _cashPay(receipt, item);
                        if(!result.Successful)
                        {
                            return result;
                        }
                        break;                       
                    case PaymentType.CreditCard:
                        var res = _creditCardPay(receipt, item);
                        if(!res.Successful)
                        {
                            return res;
                        }
                        break;
                    case PaymentType.Other:

                        var res1 = _otherPay(receipt, item);
                        if (!res1.Successful)
                        {
                            return res1;
                        }
                        break;
                    case PaymentType.FoodCard:

                        var res2 = _mealPay(receipt, item);
                        if (!res2.Successful)
                        {
                            return res2;
                        }
                        break;
                    default:
                        // A payment type without a case fails here, after any earlier payments
                        // were already sent.
                        return Result<string>.Fail("Odeme tipi kasada yok");
                   
                }
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// Cash payment uses type "01", except on Expense receipts, which use "50".
        /// </summary>
        Result<string> _cashPay(ReceiptModel receipt, PaymentItem item)
        {
            _newMember();
            _tranPrms.reqMem.PaymentType = "01";
            if (receipt.ReceiptType == ReceiptType.Expense)
            {
                _tranPrms.reqMem.PaymentType = "50";
            }
            _tranPrms.reqMem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Amount).ToString(), 1, 12).PadLeft(12, '0');
            return Execute(nameof(_cashPay));
        }
        Result<string> _otherPay(ReceiptModel receipt, PaymentItem item)
        {
            _newMember();
            _tranPrms.reqMem.PaymentType = "07";
            _tranPrms.reqMem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Amount).ToString(), 1, 12).PadLeft(12, '0');
            return Execute(nameof(_otherPay));
        }
        Result<string> _mealPay(ReceiptModel receipt, PaymentItem item)
        {
            _newMember();
            _tranPrms.reqMem.PaymentType = "08";
            _tranPrms.reqMem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Amount).ToString(), 1, 12).PadLeft(12, '0');
            return Execute(nameof(_mealPay));
        }

        /// <summary>
        /// Card payment waits for the bank result; on failure the cashier chooses through
        /// TryAgainBank whether to retry the card, pay the same amount in cash, or give up.
        /// </summary>
        Result<string> _creditCardPay(ReceiptModel receipt, PaymentItem item)
        {
            _newMember();
            _tranPrms.reqMem.PaymentType = "02";            
            _tranPrms.reqMem.Amount = Extensions.Extensions.ExMid(Extensions.Extensions.ExToCash(item.Amount).ToString(), 1, 12).PadLeft(12, '0');          
            receipt.ChangeWaitingMessage?.Invoke("Banka işleminin sonucu bekleniyor");
            var result = Execute(nameof(_Payment));
            if (!result.Successful)
            {
                // A missing TryAgainBank handler yields null, which reaches the give-up branch.
                var type = receipt.TryAgainBank?.Invoke("");
                if (type == BankErrorRefreshType.Bank)
                {
                    // A retry calls this method again, so repeated failures keep asking the
                    // cashier until another choice is made.
                    result = _creditCardPay(receipt, item);
                }
                else if (type == BankErrorRefreshType.Cash)
                {
                    return _cashPay(receipt, item);                  
                }
                else
                {
                    return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                }
                       
            }
            return result;
        }

        /// <summary>
        /// Prepares the buffer for one payment command; callers then set PaymentType and Amount.
        /// </summary>
        void _newMember()
        {
            _tranPrms.reqTag = Tags.msgREQ_DoPayment;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
        }
        #endregion

        /// <summary>
        /// Prints one line of free text inside the open document. The text is wrapped in "#", cut
        /// by ExMid to 42 characters, and sent as a prefix, its UTF-8 byte length plus 6 in two
        /// lowercase hex digits, then the UTF-8 bytes as hex.
        /// </summary>
        public Result<string> _freeText(string value)
        {
            try
            {
                _tranPrms.reqTag = Tags.msgREQ_DoTran;
                _tranPrms.reqMem = new Members();
                _tranPrms.rspMem = new Members();
                _tranPrms.reqMem.CollectionId = "00";
                _tranPrms.reqMem.ProcessType = "A1";
                value = "#" + value.Trim() + "#";
                value = Extensions.Extensions.ExMid(value, 1, 42);
                // Example: "Hi" becomes "#Hi#", length 4, so 4 + 6 = 10 is written as "0a".
                _tranPrms.reqMem.FreeText = "0503" + string.Format("{0:x2}", (Encoding.UTF8.GetByteCount(value) + 6));
                UTF8Encoding encoding = new UTF8Encoding();
                byte[] bytes = encoding.GetBytes(value);
                _tranPrms.reqMem.FreeText += Utils.ByteArrayToHexString(bytes, bytes.Length);
                // A try count of 0 makes Execute send the text once, with no retry.
                return Execute(nameof(_freeText), 0);
            }
            catch (Exception)
            {
                throw;
            }
        }
       
        /// <summary>
        /// Sends process type "AA" to cancel the open document, then closes it; if the cancel
        /// command fails, the document is left as it is.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {
            _tranPrms.reqTag = Tags.msgREQ_DoTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.ProcessType = "AA";
            
            var res = Execute(nameof(CancelReceipt));
            if (res.Successful)
            {
                // The model only carries documentID; _CloseDocument builds its request without
                // reading it.
                return _CloseDocument(new ReceiptModel() {DocumentID=documentID });
            }
            return res;           
        }
        /// <summary>
        /// Fisi iptal eder
        /// </summary>
        /// <param name="receipt"></param>
        /// <returns></returns>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            // Same connection, mode and login checks as PrintReceipt.
            if (!IsConnect("02"))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            if (!_SetModeSale().Successful)
            {
                return Result<string>.Fail("Kasa modu değiştirilemedi");
            }
            receipt.DocumentID = "";
            try
            {
                // Opens a document and sends the items exactly as a sale would, then cancels it
                // instead of taking payments; the new document's ID is left on receipt.DocumentID.
                var result = _HasOpenedDocumentCloseX(receipt)
                    .Execute(_StartDocument, receipt)
                    .Execute(_SendItem, receipt);

                if(result.Successful)
                {
                    return CancelReceipt("");
                }
                return result;

               
            }
            catch (Exception ex)
            {
                throw ex;                
            }
        }

        /// <summary>
        /// Closes the current document; the receipt argument exists so the method fits the Result
        /// chain and is not read.
        /// </summary>
        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_CloseDocument;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute(nameof(_CloseDocument));
        }

        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            // Every note is printed before the close, and the close runs whatever each note's
            // result was.
            foreach(string item in receipt.Notes)
            {
                _freeText(item);
            }            
            return _CloseDocument(receipt);
        }


        /// <summary>
        /// Asks the device for the current receipt totals; the status this returns is what
        /// _HasOpenedDocumentCloseX checks next.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            _tranPrms.reqTag = Tags.msgREQ_GetReceiptTot;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute(nameof(_GetOpenDocument));
        }
        

        public Result<string> _HasOpenedDocumentClose()
        {
            return Result<string>.Success();
        }
        /// <summary>
        /// Refreshes the document status, then cancels a document left open or waiting to close, so
        /// a new one can be opened. When neither status applies, the result of the status query
        /// itself decides success.
        /// </summary>
        public Result<string> _HasOpenedDocumentCloseX(ReceiptModel receipt)
        {
            var result = _GetOpenDocument(); 
            if (status.In(EM_TranStatus.Tran_Doc_Opened))
            {
                result = CancelReceipt("");
            }
            else if (status.In(EM_TranStatus.Tran_Doc_Wait_Close))
            {
                var strDocId = _tranPrms.rspMem.ReceiptNum + "-" + _tranPrms.rspMem.ZNum;
                result = CancelReceipt("");
            }
            // Any failure, whether of the query or of the cancel, is reported with the same
            // generic message.
            if (!result.Successful)
            {
                return Result<string>.Fail("Ürünler kasaya gönderilemedi");
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// Returns success without contacting the device.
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
        /// Logs in with the fixed cashier ID and password and stores the result in login, which
        /// _SetModeSale checks.
        /// </summary>
        public Result<string> _Login()
        {
            _tranPrms.reqTag = Tags.msgREQ_CashierLogin;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.CashierId = "00";
            _tranPrms.reqMem.CashierPwd = "0000";
            login = Execute(nameof(_Login));
            return login;
        }
       
        /// <summary>
        /// Sends the pairing request; Init runs it only after the port is open and has answered the
        /// echo.
        /// </summary>
        public Result<string> _Pair()
        {
            _tranPrms.reqTag = Tags.msgREQ_GMP3Pair;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();           
            return Execute(nameof(_Pair));
        }

        /// <summary>
        /// Closes any existing link first, then opens RS232 when Ip contains "COM", using Ip as the
        /// port name, and TCP/IP with Ip and the parsed Port otherwise. An open is confirmed only
        /// by a successful echo.
        /// </summary>
        public Result<string> _ConnectToPort()
        {
            Utils.EndXX();
            int nret;
            try
            {
                DLL.CloseComm();
                login = null;
                if (cashRegister.Ip.Contains("COM"))
                {
                    CommMedia media = new CommMedia();
                    media.strSerialPort = cashRegister.Ip;
                    nret = DLL.OpenComm(COMMTYPE.RS232, media, 60);                    
                }
                else
                {
                    CommMedia media = new CommMedia();
                    media.strSerialPort = "";
                    media.strServerAddr = cashRegister.Ip;
                    // A port that does not parse falls back to 0 through ToInteger(0).
                    media.iServerPort = cashRegister.Port.ToInteger(0);
                    nret = DLL.OpenComm(COMMTYPE.TCPIP, media, 60);
                }                             
            }
            catch (Exception ex)
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış" + ex.Message);
            }
            // ERR_NOK gets its own message; any other code that is not ERR_OK is appended to the
            // message.
            if (nret == ECR_ERRORS.ERR_NOK.ExEnumInt())
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış -1");
            }
            else if (nret != ECR_ERRORS.ERR_OK.ExEnumInt())
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış" +nret.ToString());
            }
            // Utils.EndXX is called before closing and Utils.StartXX only after a successful
            // open, so the two run around each new connection.
            Utils.StartXX();
            return _Echo();
        }

        /// <summary>
        /// Full reconnect used by Execute: open the port, then log in again, because a new link
        /// needs a new cashier session.
        /// </summary>
        Result<string> _connect()
        {
            var result = _ConnectToPort();
            if (!result.Successful)
            {
                return result;
            }
            return _Login();
        }
        
        #region Report
        /// <summary>
        /// Çekmece açar
        /// </summary>
        /// <returns></returns>
        public Result<string> CashDrawerOpen()
        {
            // Does not call IsConnect, so the drawer opens in whatever mode the device is in;
            // Execute still reconnects if the communicator is invalid.
            _tranPrms.reqTag = Tags.msgREQ_OpenDrawer;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute(nameof (CashDrawerOpen));
        }
        /// <summary>
        /// Raporu açar
        /// </summary>
        /// <returns></returns>
        Result<string> _printReport(ECR_RPRT_TYPS reportType)
        {
            if (!IsConnect("03"))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            // The report type's enum value is written as lowercase hex padded to three digits,
            // e.g. 26 becomes "01a".
            _tranPrms.reqMem.ReportType = string.Format("{0:x3}", reportType.ExEnumInt());
            // The enum's name is used as the command name passed to Execute.
            return Execute(reportType.ExEnumString());
        }

        public Result<string> XReport()
        {
            return _printReport(ECR_RPRT_TYPS.X);
        }

        public Result<string> ZReport()
        {
            return _printReport(ECR_RPRT_TYPS.Z);
        }

        public Result<string> ZEndReportcopy()
        {
            return _printReport(ECR_RPRT_TYPS.Z_LAST_COPY);
        }

        /// <summary>
        /// Prints the Z summary between two dates; all other range fields are sent empty so only
        /// the date range applies.
        /// </summary>
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            return ZReportDateBetween(startDate, endDate, false);
        }

        /// <summary>The fiscal memory report of a date range, short or detailed.</summary>
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate, bool detailed)
        {
            if (!IsConnect("03"))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.AcquirerId = "";
            _tranPrms.reqMem.ZNum = "";
            _tranPrms.reqMem.ReceiptNum = "";
            _tranPrms.reqMem.ReportType = String.Format("{0:x3}", detailed ? ECR_RPRT_TYPS.FM_Z_DTL_DD.ExEnumInt() : 4194817);
            // Both dates are formatted by ExToDateYYYMMDD; the time fields stay empty.
            _tranPrms.reqMem.StartDate = startDate.ExToDateYYYMMDD();
            _tranPrms.reqMem.EndDate = endDate.ExToDateYYYMMDD();
            _tranPrms.reqMem.StartTime = "";
            _tranPrms.reqMem.EndTime = "";
            _tranPrms.reqMem.StartZNo = "";
            _tranPrms.reqMem.EndZNo = "";
            _tranPrms.reqMem.StartRNo = "";
            _tranPrms.reqMem.EndRNo = "";
            _tranPrms.reqMem.StartPLUNo = "";
            _tranPrms.reqMem.EndPLUNo = "";
            return Execute(nameof(ZReportDateBetween));
        }

        /// <summary>
        /// Z numbers are sent as plain decimal strings without padding, e.g. 5 becomes "5".
        /// </summary>
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            return ZReportNumberBetween(startZNumber, endZNumber, false);
        }

        /// <summary>The fiscal memory report of a Z-number range, short or detailed.</summary>
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber, bool detailed)
        {
            if (!IsConnect("03"))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.StartZNo = startZNumber.ToString();
            _tranPrms.reqMem.EndZNo = endZNumber.ToString();
            _tranPrms.reqMem.ReportType = string.Format("{0:x3}", (detailed ? ECR_RPRT_TYPS.FM_Z_DTL_ZZ : ECR_RPRT_TYPS.FM_Z_SMRY_ZZ).ExEnumInt());
            return Execute(nameof(ZReportNumberBetween));
        }
        #endregion
        public Result<string> _Ping()
        {
            _tranPrms.reqTag = Tags.msgREQ_Ping;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute(nameof(_Ping));
        }

        public Result<string> _Echo()
        {
            _tranPrms.reqTag = Tags.msgREQ_GMP3Echo;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute(nameof(_Echo));
        }
        /// <summary>
        /// Reconnects and logs in when the communicator is invalid, then calls _run up to tryCount
        /// + 1 times and stops at the first success. The default 1 allows two attempts, and 0
        /// allows one.
        /// </summary>
        Result<string> Execute(string methodName, int tryCount = 1)
        {
            bool result = false;
            if (!DLL.isValidCommunicator())
            {
                // The reconnect and login send their own commands through _tranPrms, so the
                // request the caller had prepared is kept aside and put back afterwards.
                var callerPrms = _tranPrms;
                var connect = _connect();
                _tranPrms = callerPrms;
                if(!connect.Successful)
                {
                    return connect;
                }
            }
            for (int i = 0; i <= tryCount; i++)
            {
                result = _run();
                if(result)
                {
                    break;
                }
            }

            if (result)
            {
                return Result<string>.Success();
            }
            // The failure text is the error number read from the request members after the last
            // attempt.
            var error = _tranPrms.reqMem.InternalErrNum;
            if (methodName.Contains("pair"))
            {
                isInit = false;
            }

            return Result<string>.Fail(error);
            
        }

        /// <summary>
        /// Sends the prepared command only when the communicator is valid; the device fills the
        /// response members through the ref parameters.
        /// </summary>
        bool _run()
        {   
           
            if (DLL.isValidCommunicator()) DLL.SendCmdToDevice(_tranPrms.reqTag, ref _tranPrms.reqMem, ref _tranPrms.rspMem);
            // Only a positive status replaces the stored one, so a response without a status keeps
            // the previous document state.
            if(_tranPrms.rspMem.TranStatus.ToInteger(0) >0)
            {
                status = (EM_TranStatus)(_tranPrms.rspMem.TranStatus.ToInteger(0));
            }           
            // Success means the response error number is empty or "0".
            return (_tranPrms.rspMem.InternalErrNum).In("","0");
        }

        /// <summary>
        /// Evaluation stops early: no reconnect when the communicator is valid, and no mode command
        /// when the requested mode equals the last one requested. Example: after a receipt left
        /// "02", IsConnect("03") sends one mode change.
        /// </summary>
        public bool IsConnect(string ercMode = "02")
        {
            return (DLL.isValidCommunicator() || _ConnectToPort().Successful) && (_ercMode == ercMode || _setModeX(ercMode).Successful);
            
        }
        //Satis moduna getirir
        private Result<string> _setMode()
        {
            return _setModeX("02");
        }
        /// <summary>
        /// Kasayı moda getirir
        /// </summary>
        /// <param name="ercMode"></param>
        /// <returns></returns>
        private Result<string> _setModeX(string ercMode = "02")
        {
            // The requested mode is stored once the command succeeds, and IsConnect and _SetModeSale
            // compare against it.
            _tranPrms.reqTag = Tags.msgREQ_ChangeEcrMode;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.EcrMode = ercMode;
            var result = Execute(nameof(_setMode));
            if (result.Successful)
            {
                _ercMode = ercMode;
            }
            return result;
        }

        /// <summary>
        /// Every listed error and the default share one branch that returns the enum's name from
        /// ExEnumString.
        /// </summary>
        private string errorString(ECR_ERRORS error)
        {
            switch (error)
            {
                case ECR_ERRORS.ENCRYPTION_ERR:
                case ECR_ERRORS.INVALID_CERT:
                case ECR_ERRORS.ECRVERSION_ERROR:
                case ECR_ERRORS.CERT_CHAIN_VERIFY_ERR:
                case ECR_ERRORS.EXPIRED_CERT:
                case ECR_ERRORS.ERR_NAK_RECEIVED:
                case ECR_ERRORS.CRYPTA_VERIFY_ERR:
                case ECR_ERRORS.VERIFY_ERR:
                case ECR_ERRORS.EXC_APPEND:
                case ECR_ERRORS.EXC_PARSE:
                case ECR_ERRORS.ACCESS_DENIED:
                case ECR_ERRORS.DLL_REGISTR_ERR:
                case ECR_ERRORS.FRAME_TOUT:
                case ECR_ERRORS.ACK_TOUT:
                case ECR_ERRORS.COMM_PORT_NOT_OPENED:
                case ECR_ERRORS.SYSTEM_ERR:
                case ECR_ERRORS.TOUT:
                case ECR_ERRORS.ERR_LRC:
                case ECR_ERRORS.ERR_FRAME:
                case ECR_ERRORS.ERR_NOK:
                case ECR_ERRORS.ERR_OK:
                default:
                    return error.ExEnumString();
            };
        }

        


        /// <summary>
        /// A struct held in a field, so its members can be passed by ref to SendCmdToDevice, which
        /// writes the response into rspMem.
        /// </summary>
        private struct TranParams
        {
            public Tags reqTag;
            public Members reqMem;
            public Members rspMem;
        }

        /// <summary>
        /// Returns success without sending anything to the device.
        /// </summary>
        public Result<string> PrintPay(ReceiptModel receipt)
        {
            return Result<string>.Success();
        }

        /// <summary>
        /// Returns success without querying the device.
        /// </summary>
        public Result<string> GetInfo()
        {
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

        // LoadSetting and BankReport come from the other copy of this class (QuadanexManage.2.cs).
        public Result<string> LoadSetting(CashRegister.Abstract.SettingModel setting)
        {
            throw new NotImplementedException();
        }

        public Result<string> BankReport()
        {
            throw new NotImplementedException();
        }
    }
}
