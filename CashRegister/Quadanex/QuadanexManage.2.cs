using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using CashRegister.Abstract;
using Extensions;
using InposExt;

namespace CashRegister.Quadanex
{
    public class QuadanexManage : ACashRegister, ICashRegister, ICashRegisterPrivate
    {
        /// <summary>
        /// Holds one command's exchange with the device: the request tag, the request members sent
        /// with it, and the response members the device fills in. Every command method writes these
        /// three fields before calling Execute.
        /// </summary>
        private struct TranParams
        {
            public Tags reqTag;

            public Members reqMem;

            public Members rspMem;
        }

        /// <summary>
        /// Last transaction status reported by the device. _run updates it only when the response
        /// carries a positive TranStatus, so otherwise it keeps its previous value, starting with
        /// Tran_Doc_Closed.
        /// </summary>
        private EM_TranStatus status = EM_TranStatus.Tran_Doc_Closed;

        /// <summary>
        /// Shared scratch area for every command. Each command overwrites it, so commands must run
        /// one at a time and not interleave.
        /// </summary>
        private TranParams _tranPrms;

        /// <summary>
        /// Init returns success at once while this is true; Execute sets it to false when a command
        /// whose name contains "Pair" fails.
        /// </summary>
        public bool isInit;

        /// <summary>
        /// Result of the most recent _Login. It is null until a login is tried and is reset to null
        /// whenever _ConnectToPort reopens the link. _SetModeSale treats null or failed as not
        /// logged in.
        /// </summary>
        private Result<string> login;

        /// <summary>
        /// Mode last set with _setModeX, such as "02" for sales and "03" for reports. It is
        /// updated only after the device accepts the change.
        /// </summary>
        private string _ercMode;
        /// <summary>
        /// Starts with an empty TranParams; the link to the device is opened later, by Init or on
        /// demand by Execute and IsConnect.
        /// </summary>
        public QuadanexManage(CashRegisterModel cashRegister) : base(cashRegister)
        {
            _tranPrms = new TranParams();

            Utils.StartXX();
        }

        #region Init

        /// <summary>
        /// Opens the port, which also sends an echo, and then chains the pairing command. The Pair
        /// step is skipped entirely once isInit is true.
        /// </summary>
        public Result<string> Init()
        {
            if ((isInit == true))
            {
                return Result<string>.Success();
            }
            return _ConnectToPort().Execute(_Pair);
        }

        #endregion

        #region PrintReceipt


        /// <summary>
        /// Prints a full receipt as a chain: cancel any document left open, open a new document,
        /// send the items, send the payment, then print the notes and close. The connection and
        /// sales mode ("02") are checked first.
        /// </summary>
        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
           
            // IsConnect("02") reconnects if the communicator is invalid and switches to mode "02"
            // unless that mode is already cached.
            if ((!IsConnect("02")))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }

            // Also makes sure a cashier login exists before the mode is changed.
            if ((_SetModeSale().Successful == false))
            {
                return Result<string>.Fail("Kasa modu değiştirilemedi");
            }
            // The document ID is cleared so that no value from an earlier print is carried over
            // into this one.
            receipt.DocumentID = "";
            // The order matters: the device must have no open document before _StartDocument, and
            // the items must be sent before the payment and the close.
            return _HasOpenedDocumentClose().Execute(_StartDocument, receipt).Execute(_SendItem, receipt).Execute(_Payment, receipt).Execute(_EndReceipt, receipt);
        }


        /// <summary>
        /// Sends every receipt line in one batch command. Each item becomes an "A2" entry, followed
        /// by an "A4" entry when it has a line discount. A receipt-level discount adds a final "A4"
        /// entry.
        /// </summary>
        public Result<string> _SendItem(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_BatchTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();

            // Built in receipt order, so each line's discount entry directly follows the line it
            // belongs to.
            var items = new List<BatchTranItem>();
            foreach (ReceiptItem rcpItm in receipt.Items)
            {
                // Quantity is scaled by 1000 and padded to 8 digits. For example, a quantity of 2
                // gives "2000", which PadLeft widens to "00002000" when ExMid leaves it unchanged.
                // Amounts and prices go through ExToCash and are left-padded with zeros to 12
                // characters.
                var batchItem = new BatchTranItem
                {
                    ProcessType = "A2",
                    DepartId = rcpItm.DepId.ToString().PadLeft(2, '0'),
                    PLUId = rcpItm.PluId.ToString(),
                    NONTAXId = string.Empty,
                    CollId = "00",
                    Quantity = ((rcpItm.Quantity * 1000).ToString()).ExMid(1,8).PadLeft(8, '0'),
                    //     - Optional, max 13, BARCODE ALANI.
                    Barcode = rcpItm.Barcode.ExMid(1, 13),
                    Rate = string.Empty,
                    ItemName = rcpItm.Name.ExMid(1, 18),
                    Amount = rcpItm.Total.ExToCash().ToString().ExMid(1, 12).PadLeft(12, '0'),
                    TranId = string.Empty,
                    FreeText = string.Empty,
                    UnitPrice = rcpItm.Price.ExToCash().ToString().ExMid(1, 12).PadLeft(12, '0')
                };
                items.Add(batchItem);

                // Only positive line discounts produce an entry. Its department matches the item's
                // department, and the amount is the discount total, padded the same way as the
                // item amount.
                if (rcpItm.DiscountTotal > 0)
                {
                    batchItem = new BatchTranItem
                    {
                        ProcessType = "A4",
                        DepartId = rcpItm.DepId.ToString().PadLeft(2, '0'),
                        PLUId = string.Empty,
                        NONTAXId = string.Empty,
                        CollId = "00",
                        Quantity = string.Empty,
                        Barcode = string.Empty,
                        Rate = string.Empty,
                        ItemName = string.Empty,
                        Amount = rcpItm.DiscountTotal.ExToCash().ToString().ExMid(1, 12).PadLeft(12, '0'),
                        TranId = string.Empty,
                        FreeText = string.Empty,
                        UnitPrice = string.Empty
                    };
                    items.Add(batchItem);
                }
            }


            // An empty receipt sends nothing and fails, so a subtotal discount alone never reaches
            // the device.
            if (items.ExEmptyList() == false)
            {
                // The receipt-level discount uses department "00" and is appended last, after all
                // item lines.
                if (receipt.SubDiscountTotal > 0)
                {
                    var batchItemLast = new BatchTranItem
                    {
                        ProcessType = "A4",
                        DepartId = "00",
                        PLUId = string.Empty,
                        NONTAXId = string.Empty,
                        CollId = "00",
                        Quantity = string.Empty,
                        Barcode = string.Empty,
                        Rate = string.Empty,
                        ItemName = string.Empty,
                        Amount = receipt.SubDiscountTotal.ExToCash().ToString().ExMid(1, 12).PadLeft(12, '0'),
                        TranId = string.Empty,
                        FreeText = string.Empty,
                        UnitPrice = string.Empty
                    };
                    items.Add(batchItemLast);
                }

                // Each entry is serialized by Utils.BatchTranItemString and concatenated. The
                // whole batch then ends with two line feeds.
                var itemsDetail = new StringBuilder();
                foreach (var item in items)
                {
                    itemsDetail.Append(Utils.BatchTranItemString(item));
                }
                itemsDetail.Add(Constants.vbLf).Add(Constants.vbLf);

                // The count covers every entry, including the discount entries. For example, two
                // items with one line discount plus a subtotal discount gives "4".
                _tranPrms.reqMem.BatchItemsCount = items.Count.ToString();
                _tranPrms.reqMem.BatchItemsDetail = itemsDetail.ToString();
                return Execute("_SendItem", 1);
            }
            else
            {
                return Result<string>.Fail("Ürünler kasaya gönderilemedi");
            }
        }


        /// <summary>
        /// Logs in only when there is no successful login, then sends the mode change. If the login
        /// still fails after one attempt, it fails without trying the mode change.
        /// </summary>
        public Result<string> _SetModeSale()
        {
            if ((login == null) || (login.Successful == false))
            {
                _Login();
                if ((login == null) || (login.Successful == false)) {
                    return Result<string>.Fail("Kasa login olamıyor / Kasayı kontrol ediniz");
                }
            }
            // Skips the mode command when sales mode was the last one set.
            if (_ercMode != "02")
            {
               return _setMode();
            }
            else
            {
                return Result<string>.Success();
            }
        }


        /// <summary>
        /// Opens a document whose type depends on the receipt type. Invoice-like types also carry a
        /// serial number and the TCKN and VKN identifiers.
        /// </summary>
        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_OpenDocument;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            // EInvoice and EArciveInvoice always send serial "0000001". Invoice, Despatch and
            // Expense send receipt.InvoiceNumber instead.
            switch (receipt.ReceiptType)
            {
                case ReceiptType.EInvoice:
                    _tranPrms.reqMem.DocumentType = "02";
                    _tranPrms.reqMem.BillSerialNo = "0000001";
                    _tranPrms.reqMem.Tckn = receipt.TCKN;
                    _tranPrms.reqMem.Vkn = receipt.VKN;
                    break;
                case ReceiptType.Invoice:
                    _tranPrms.reqMem.DocumentType = "01";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    _tranPrms.reqMem.Tckn = receipt.TCKN;
                    _tranPrms.reqMem.Vkn = receipt.VKN;
                    break;
                case ReceiptType.Despatch:
                    _tranPrms.reqMem.DocumentType = "0C";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    _tranPrms.reqMem.Tckn = receipt.TCKN;
                    _tranPrms.reqMem.Vkn = receipt.VKN;
                    break;
                case ReceiptType.EArciveInvoice:
                    _tranPrms.reqMem.DocumentType = "03";
                    _tranPrms.reqMem.BillSerialNo = "0000001";
                    _tranPrms.reqMem.Tckn = receipt.TCKN;
                    _tranPrms.reqMem.Vkn = receipt.VKN;
                    break;
                // An Expense document sends only a type and a serial, with no TCKN or VKN.
                case ReceiptType.Expense:
                    _tranPrms.reqMem.DocumentType = "0B";
                    _tranPrms.reqMem.BillSerialNo = receipt.InvoiceNumber;
                    break;
                // Any other type opens a plain document ("00"), except FoodCard, which gets its
                // own type code.
                default:
                    if (receipt.ReceiptType == ReceiptType.FoodCard)
                        _tranPrms.reqMem.DocumentType = "05";
                        else
                        _tranPrms.reqMem.DocumentType = "00";
                    break;
                
            }
            return Execute("_StartDocument", 1);
        }

        /// <summary>
        /// Sends at most one payment command. Only the first payment in the list is looked at: if
        /// it is cash, its amount is sent; if not, the method returns success without sending
        /// anything.
        /// </summary>
        public Result<string> _Payment(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_DoPayment;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            // With an empty payment list the loop does not run, so the method returns success
            // without a payment command.
            foreach (PaymentItem paymentItem in receipt.Payments)
            {
                // Cash on an Expense receipt is sent with payment type "50" instead of "01".
                if (paymentItem.PaymentType == PaymentType.Cash)
                {
                    _tranPrms.reqMem.PaymentType = "01";
                    if (receipt.ReceiptType == ReceiptType.Expense)
                        _tranPrms.reqMem.PaymentType = "50";
                    _tranPrms.reqMem.Amount = paymentItem.Amount.ExToCash().ToString().ExMid(1, 12).PadLeft(12, '0');
                    return Execute("_Payment", 1);
                }
                else
                {
                    // This also ends the loop, so any cash payment that comes after a non-cash
                    // first payment is never sent.
                    return Result<string>.Success();
                
                }
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// Prints one line of free text on the open document. The text is trimmed, wrapped in "#",
        /// and sent hex-encoded after a fixed prefix and a length byte.
        /// </summary>
        public Result<string> _freeText(string value)
        {
            _tranPrms.reqTag = Tags.msgREQ_DoTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.CollectionId = "00";
            _tranPrms.reqMem.ProcessType = "A1";
            // The "#" markers are added before ExMid, so they count toward its 42-character limit.
            value = "#" + value.Trim() + "#";
             value = value.ExMid(1, 42);
            // The prefix ends in a two-digit lowercase hex length equal to the UTF-8 byte length of the text plus 6.
            // For example, "Hi" becomes "#Hi#" with length 4, and 10 gives "0a".
            _tranPrms.reqMem.FreeText = "0503" + string.Format("{0:x2}", (Encoding.UTF8.GetByteCount(value) + 6));

            // The payload is the UTF-8 bytes of the wrapped text as hex, appended after the
            // length, so the length and the payload come from the same bytes.
            var bString = Encoding.UTF8;
            var encodedPhones = bString.GetBytes(value);

            _tranPrms.reqMem.FreeText += Utils.ByteArrayToHexString(encodedPhones, encodedPhones.Length);
            // tryCount 0 means Execute runs the command only once, with no retry.
            return Execute("_freeText", 0);
        }

        /// <summary>
        /// Voids the open document with process type "AA" and, only if that succeeds, closes it.
        /// The documentID is placed in the model given to _CloseDocument, but _CloseDocument builds
        /// its request without reading the model.
        /// </summary>
        public Result<string> CancelReceipt(string documentID)
        {
            _tranPrms.reqTag = Tags.msgREQ_DoTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.ProcessType = "AA";
            var res = Execute("CancelReceipt", 1);
            if (res.Successful)
                return _CloseDocument(new ReceiptModel(){ DocumentID = documentID });
            return res;
            
        }

        /// <summary>
        /// Sends only the "AA" void and leaves the document unclosed. The receipt argument is not
        /// read.
        /// </summary>
        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_DoTran;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.ProcessType = "AA";
            return Execute("CancelReceipt", 1);
       }

        /// <summary>
        /// Sends the close command for the current document. The receipt parameter lets it be used
        /// as a step in PrintReceipt's chain.
        /// </summary>
        public Result<string> _CloseDocument(ReceiptModel receipt)
        {
            _tranPrms.reqTag = Tags.msgREQ_CloseDocument;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("_CloseDocument", 1);
        }

        /// <summary>
        /// The result of each note's _freeText call is not checked, so a failed note does not stop
        /// the document from being closed.
        /// </summary>
        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            foreach (string note in receipt.Notes)
            {
                 _freeText(note);
            }
            return _CloseDocument(receipt);
        }
        #endregion

        /// <summary>
        /// Asks the device for the receipt totals. The useful effect is that _run copies the
        /// reported TranStatus into status.
        /// </summary>
        public Result<string> _GetOpenDocument()
        {
            _tranPrms.reqTag = Tags.msgREQ_GetReceiptTot;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("_GetOpenDocument", 1);
        }

        /// <summary>
        /// Brings the device to a closed-document state before a new receipt. It queries the status
        /// and then voids and closes any document that is open or waiting to close.
        /// </summary>
        public Result<string> _HasOpenedDocumentClose()
        {
            // This must run before the status check, because status only changes when a response
            // arrives.
            var result = _GetOpenDocument();
            // When neither state matches, result is still the query's result, so a failed query
            // also makes the whole method fail.
            if (status.In(EM_TranStatus.Tran_Doc_Opened))
            {
                result = CancelReceipt("");
            }
            else if (status.In(EM_TranStatus.Tran_Doc_Wait_Close))
            {
                result = CancelReceipt("");
            }
            if (result.Successful == false)
            {
                return Result<string>.Fail("Ürünler kasaya gönderilemedi");
            }
            return Result<string>.Success();
        }

        public Result<string> _KeyLock()
        {
            return Result<string>.Success();
        }
        public Result<string> _KeyUnlock()
        {
            return Result<string>.Success();
        }
        public Result<string> LoadSetting(SettingModel setting)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Logs in as the fixed cashier. The result is kept in login so that _SetModeSale can skip
        /// logging in again until the link is reopened.
        /// </summary>
        public Result<string> _Login()
        {
            _tranPrms.reqTag = Tags.msgREQ_CashierLogin;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.CashierId = "00";
            _tranPrms.reqMem.CashierPwd = "0000";
            login = Execute("_Login", 1);
            return login;
        }

        /// <summary>
        /// Sends the pairing command. When it fails, Execute clears isInit.
        /// </summary>
        public Result<string> _Pair()
        {
            _tranPrms.reqTag = Tags.msgREQ_GMP3Pair;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("_Pair", 1);
        }

        /// <summary>
        /// Opens the link with a serial port when cashRegister.Ip contains "COM", or with TCP/IP
        /// otherwise. On success it sends an echo to confirm the device answers.
        /// </summary>
        public Result<string> _ConnectToPort()
        {
            int num;

            try
            {
                // Any existing link is closed first, so each call starts from a fresh connection,
                // which needs a new login.
                DLL.CloseComm();
                login = null;
                // For serial links the Ip field holds the port name itself and Port is not used.
                if (cashRegister.Ip.Contains("COM"))
                {
                    var commedia = new CommMedia() { strSerialPort = cashRegister.Ip };
                    num = DLL.OpenComm(COMMTYPE.RS232, commedia);
                }
                else
                {
                    // The port text is converted with ToInteger, using 0 as the fallback.
                    var commedia = new CommMedia() { strSerialPort = "", strServerAddr = cashRegister.Ip, iServerPort = cashRegister.Port.ToInteger<string>(0) };
                    num = DLL.OpenComm(COMMTYPE.TCPIP, commedia);
                }
            }
            catch (Exception e)
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış" + e.Message);
            }
            
            // ERR_NOK gets its own message ending in "-1". Any other non-OK code has the numeric
            // code appended to the message.
            if (num == ECR_ERRORS.ERR_NOK.ExEnumInt())
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış -1");
            }
            else if (num != ECR_ERRORS.ERR_OK.ExEnumInt())
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış" + num.ToString());
            }
            else
            {
                // Opening succeeds only if the echo command also succeeds through Execute.
                return _Echo();
            }
        }

        /// <summary>
        /// Reconnects from scratch: it opens the port, which also sends the echo, and then logs in.
        /// Execute calls this when the communicator is no longer valid.
        /// </summary>
        private Result<string> _connect() {
            Result<string> pingRes = _ConnectToPort();
            if (pingRes.Successful == false) {
                return pingRes;
            }
            else {
                return this._Login();
            }
        }

        #region Cash Drawer
        /// <summary>
        /// Sends the drawer-open command with an empty request. It does not check the connection or
        /// mode, but Execute still reconnects if needed.
        /// </summary>
        public Result<string> CashDrawerOpen()
        {
            _tranPrms.reqTag = Tags.msgREQ_OpenDrawer;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("CashDrawerOpen", 1);
        }
        #endregion

        #region Report
        /// <summary>
        /// Prints a report in mode "03". The report type is written as a three-digit lowercase hex
        /// of the enum value, so a value of 10 would be sent as "00a".
        /// </summary>
        private Result<string> _printReport(ECR_RPRT_TYPS reportType)
        {
            if ((!IsConnect("03")))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }

            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();

            // The enum name becomes the Execute method name. It matters only for the "Pair" check
            // in Execute.
            _tranPrms.reqMem.ReportType = string.Format("{0:x3}", reportType.ExEnumInt());
            return Execute(reportType.ExEnumString(), 1);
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
        /// 2 tarih arasi z Raporu.
        /// </summary>
        /// <param name="startDate">rapor basi</param>
        /// <param name="endDate">rapor sonu</param>
        /// <returns></returns>

        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
        {
            // Reports, like _printReport, need mode "03", which differs from the sales mode used
            // by PrintReceipt.
            if ((!IsConnect("03")))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            // The dates are converted with ExToDateYYYMMDD, and the request goes out as an
            // FM_Z_SMRY_DD report.
            _tranPrms.reqMem.StartDate = startDate.ExToDateYYYMMDD();
            _tranPrms.reqMem.EndDate = endDate.ExToDateYYYMMDD();
            _tranPrms.reqMem.ReportType = string.Format("{0:x3}", ECR_RPRT_TYPS.FM_Z_SMRY_DD.ExEnumInt());
            return Execute("ZReportDateBetween", 1);
        }


        /// <summary>
        /// 2 zno arasi rapor. zler her zaman dusuk olandan olan arasi ayarlayin
        /// </summary>
        /// <param name="startZNumber">ilk z no</param>
        /// <param name="endZNumber">son z no</param>
        /// <returns></returns>
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
        {
            // Same request shape as the date range, but it sends the Z numbers as decimal text and
            // uses the FM_Z_SMRY_ZZ report type.
            if ((!IsConnect("03")))
            {
                return Result<string>.Fail("Kasa bağlantısı yok ve/veya IP/PORT yanlış");
            }
            _tranPrms.reqTag = Tags.msgREQ_PrintReport;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.StartZNo = startZNumber.ToString();
            _tranPrms.reqMem.EndZNo = endZNumber.ToString();
            _tranPrms.reqMem.ReportType = string.Format("{0:x3}", ECR_RPRT_TYPS.FM_Z_SMRY_ZZ.ExEnumInt());
            return Execute("ZReportNumberBetween", 1);
        }

        public Result<string> BankReport()
        {
            throw new NotImplementedException();
        }
        #endregion



        /// <summary>
        /// Sends a ping with empty members. The result depends only on whether the device reports
        /// an error number.
        /// </summary>
        public Result<string> _Ping()
        {
            _tranPrms.reqTag = Tags.msgREQ_Ping;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("_Ping", 1);
        }



        /// <summary>
        /// Sends the echo that _ConnectToPort uses to confirm a newly opened link.
        /// </summary>
        public Result<string> _Echo()
        {
            _tranPrms.reqTag = Tags.msgREQ_GMP3Echo;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            return Execute("_Echo", 1);
        }

        /// <summary>
        /// Runs the command currently held in _tranPrms. It reconnects and logs in first if the
        /// communicator is invalid, then tries the command until it succeeds or the attempts run
        /// out.
        /// </summary>
        private Result<string> Execute(string methodName, int tryCount = 1)
        {
            var successfulAction = false;
            // Because TranParams is a struct, callerPrms holds a copy of the three fields.
            // Restoring it makes the caller's tag and members current again after _connect has
            // used the same fields.
            if ((!DLL.isValidCommunicator()))
            {
                // The reconnect and login send their own commands through _tranPrms, so the
                // request the caller had prepared is kept aside and put back afterwards.
                var callerPrms = _tranPrms;
                Result<string> conRes = _connect();
                _tranPrms = callerPrms;
                if ((conRes.Successful == false))
                {
                    return conRes;
                }
            }
            // The bound is inclusive, so tryCount 1 allows up to two attempts and tryCount 0
            // allows one.
            for (int i = 0, loopTo = tryCount; i <= loopTo; i++)
            {
                successfulAction = _run();
                if (successfulAction)
                {
                    break;
                }
            }
            if (successfulAction == true)
            {
                return Result<string>.Success();
            }

            // On failure the returned message is the request members' InternalErrNum field.
            string result = _tranPrms.reqMem.InternalErrNum;
            // Any failed command whose name contains "Pair" clears isInit, so the next Init runs
            // the connect and pair sequence again.
            if (methodName.Contains("Pair"))
            {
                isInit = false;
            }
            return Result<string>.Fail(result);
        }

        /// <summary>
        /// Sends the command and reports whether the device returned no error. Success means the
        /// response's InternalErrNum is "" or "0".
        /// </summary>
        private bool _run()
        {
            // When the communicator is invalid nothing is sent, and the checks below read the
            // empty response members the caller created.
            if ((DLL.isValidCommunicator()))
            {
                DLL.SendCmdToDevice(_tranPrms.reqTag, ref _tranPrms.reqMem, ref _tranPrms.rspMem);
            }
            // A missing or non-numeric status converts to 0 and leaves status unchanged.
            if ((_tranPrms.rspMem.TranStatus.ToInteger<string>(0)) > 0)
            {
                status = (EM_TranStatus)(_tranPrms.rspMem.TranStatus.ToInteger<string>(0));
            }
            return _tranPrms.rspMem.InternalErrNum.In(new[] { "", "0" });
        }

        /// <summary>
        /// Uses short-circuit logic. A valid communicator skips reconnecting, and a cached mode
        /// equal to ercMode skips the mode command. Reconnecting through _ConnectToPort resets
        /// login but not _ercMode.
        /// </summary>
        public bool IsConnect(string ercMode = "02")
        {
            return (DLL.isValidCommunicator() || _ConnectToPort().Successful) && (_ercMode == ercMode || _setModeX(ercMode).Successful);
        }

        private Result<string> _setMode()
        {
            return _setModeX("02");
        }

        /// <summary>
        /// Sends the mode change and caches the mode only after the device accepts it, so a failed
        /// change leaves the old cached value in place.
        /// </summary>
        private Result<string> _setModeX(string ercMode = "02")
        {
            _tranPrms.reqTag = Tags.msgREQ_ChangeEcrMode;
            _tranPrms.reqMem = new Members();
            _tranPrms.rspMem = new Members();
            _tranPrms.reqMem.EcrMode = ercMode;
            var modeRes = Execute("_setMode", 1);
            if (modeRes.Successful)
                _ercMode = ercMode;
            return modeRes;
        }

        private string errorString(ECR_ERRORS error)
        {
            switch (error)
            {
                case ECR_ERRORS.TOUT:
                case ECR_ERRORS.SYSTEM_ERR:
                case ECR_ERRORS.COMM_PORT_NOT_OPENED:
                case ECR_ERRORS.ACK_TOUT:
                case ECR_ERRORS.FRAME_TOUT:
                case ECR_ERRORS.DLL_REGISTR_ERR:
                case ECR_ERRORS.ACCESS_DENIED:
                case ECR_ERRORS.EXC_PARSE:
                case ECR_ERRORS.EXC_APPEND:
                case ECR_ERRORS.VERIFY_ERR:
                case ECR_ERRORS.CRYPTA_VERIFY_ERR:
                case ECR_ERRORS.ERR_NAK_RECEIVED:
                case ECR_ERRORS.EXPIRED_CERT:
                case ECR_ERRORS.CERT_CHAIN_VERIFY_ERR:
                case ECR_ERRORS.ECRVERSION_ERROR:
                case ECR_ERRORS.INVALID_CERT:
                case ECR_ERRORS.ENCRYPTION_ERR:
                case ECR_ERRORS.ERR_LRC:
                case ECR_ERRORS.ERR_FRAME:
                case ECR_ERRORS.ERR_NOK:
                case ECR_ERRORS.ERR_OK:
                    break;
            }
            return error.ExEnumString();
        }
    }
}
