/*
 * Drives a networked fiscal register by sending typed JSON requests over a websocket and waiting
 * for the matching reply. Every public operation goes through EnsureConnected. It reuses a live
 * socket, or opens one from the stored pairing (reconnect URL and root CA), or builds the URL from
 * the configured IP. Request serializes {type, data}, drains leftover input, sends, then reads
 * until a reply of the same type or an error arrives. A sale runs in a fixed order: pending check,
 * cashier login, cancel any open receipt, open invoice, add items, pay, end. _receiptId and
 * _lastPaymentResponse carry state between those steps. Pairing uses its own short-lived socket on
 * port 3001 and saves the credentials that later secure sessions on port 3000 use.
 */
using CashRegister.Abstract;
using Extensions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Threading;

namespace CashRegister.Landedor
{
    /// <summary>
    /// All operations share one socket plus the per-receipt fields, so two interleaved calls on the
    /// same instance would read and overwrite each other's _receiptId, pending state and replies.
    /// </summary>
    class Landedor : ACashRegister, ICashRegister, ICashRegisterPrivate, IDisposable
    {
        /// <summary>
        /// Pairing uses plain ws on 3001; every other operation uses wss on 3000 with the path
        /// /orders.
        /// </summary>
        private const int PAIR_PORT = 3001; // eşleştirme portu
        private const int OPS_PORT = 3000;  // operasyon portu

        /// <summary>
        /// Wait limits for Request in milliseconds: 15 s for status, open and cancel; 30 s for
        /// pairing; 2 min for X/Z reports; 1 min for add_item; 5 s for status probes, login and
        /// department lookup. Payment and refund use the receipt's own TimeOutMilliseconds instead.
        /// </summary>
        private const int QUICK_TIMEOUT_MS = 15000;
        private const int PAIRING_TIMEOUT_MS = 30000;
        private const int REPORT_TIMEOUT_MS = 120000;
        private const int ITEM_TIMEOUT_MS = 60000;
        private const int STATUS_TIMEOUT_MS = 5000;

        /// <summary>
        /// Null members are omitted, so a request with null data is serialized with only its type,
        /// and a null macAddress is left out of the pair request.
        /// </summary>
        private readonly JsonSerializerSettings _jsonSettings = new JsonSerializerSettings
        {
            NullValueHandling = NullValueHandling.Ignore,
        };

        /// <summary>
        /// Rich-text messages shown to the user; _deviceNotConnectionMessage is the fallback for
        /// every connection failure, blank error and caught exception in the init and info paths.
        /// </summary>
        private readonly string _deviceNotConnectionMessage = "<color=red><size=18>Yazarkasa bağlantısını kontrol ediniz</color>!</size><size=14></br>1.Yazarkasa açık olmalı</br>2.Aynı ağda olmalı</br>3.IP doğru olmalı</br>4.Cihaz eşleştirilmiş olmalı</size>";
        private readonly string _notPairedMessage = "<color=red><size=18>Yazarkasa eşleştirilmemiş</color>!</size><size=14></br>Cihaz Tanımı ekranından <b>Eşleştir</b>'e basıp cihazı eşleştirin.</size>";
        private readonly string _saleScreenInactiveMessage = "<color=red><size=18>Cihaz satış ekranında değil</color>!</size><size=14></br>Lütfen Landedor cihazında <b>SATIŞ</b> ekranını açıp tekrar deneyin.</size>";

        /// <summary>
        /// Most log calls check Enabled first, but connect, pair and pair-exception failures call
        /// Log unconditionally.
        /// </summary>
        private readonly LandedorDiag _diag;
        /// <summary>
        /// Loads and saves the pairing record that EnsureConnected and _Pair share.
        /// </summary>
        private readonly LandedorPairingStore _store;

        /// <summary>
        /// Created lazily by EnsureConnected; _Pair disposes it and sets it to null so the next
        /// connection picks up the new pairing.
        /// </summary>
        private LandedorWebSocket _sock;
        private LandedorPairing _pairing;        // rootCAPEM + reconnectUrl
        /// <summary>
        /// Filled from open_receipt, add_item or receipt_status replies; cleared at the start of
        /// each sale, after end or cancel, and whenever a new session opens.
        /// </summary>
        private string _receiptId;             // aktif fişin receiptId'si
        /// <summary>
        /// Written only by a successful _Payment and read by _EndReceipt; null there means the
        /// payment step never succeeded.
        /// </summary>
        private LandedorMessage _lastPaymentResponse; // _Payment'ın aldığı tam payment yanıtı (Response/alıcı alanları için)
        /// <summary>
        /// Once true, later passes of the _Payment loop stop asking MapPayment for the provider
        /// voucher type; reset at the start of every PrintReceipt.
        /// </summary>
        private bool _forceGenericVoucher;     // yemekçek type=100 "tanımlı değil" dediyse -> aynı fiş tutarını type=6 ile ödet
        /// <summary>
        /// Reset on every new connection, so a reconnect forces a fresh cashier_login.
        /// </summary>
        private string _loggedInCashier;       // cihazda cashier_login ile giriş yapılmış kasiyer (tekrar giriş atlanır)
        /// <summary>
        /// Together with _pendingPosId, remembers the receipt whose payment lost the connection;
        /// CheckPendingDocument uses it only when the next sale comes from the same PosId.
        /// </summary>
        private string _pendingReceiptId;      // başarısız/koptuktan sonra YARIM kalan fiş
        private long _pendingPosId;            // bekleyen fişin açıldığı masa
        /// <summary>
        /// Both are assigned together by EnsureDepartments; null means no successful lookup yet, so
        /// the lookup runs again before the next item send.
        /// </summary>
        private Dictionary<int, int> _vatToDept; // KDV oranı -> cihaz kısım (department) id
        private HashSet<int> _validDeptIds;      // cihazda gerçekten tanımlı kısım id'leri

        /// <summary>
        /// Only builds the logger and pairing store; no connection is opened until the first
        /// operation.
        /// </summary>
        public Landedor(CashRegisterModel cashRegister) : base(cashRegister)
        {
            _diag = new LandedorDiag(cashRegister);
            _store = new LandedorPairingStore(cashRegister, _diag);
        }

        #region ICashRegister metotları

        public Result<string> Init()
        {
            try
            {
                // Init only checks that a session can be opened; a blank error falls back to the
                // generic connection message.
                if (!EnsureConnected(out string error))
                {
                    return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
                }
                return Result<string>.Success();
            }
            catch (Exception ex)
            {
                if (_diag.Enabled) _diag.Log("[INIT-EX] " + ex.Message);
                return Result<string>.Fail(_deviceNotConnectionMessage);
            }
        }

        public Result<string> GetInfo()
        {
            try
            {
                if (!EnsureConnected(out string error))
                {
                    return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
                }

                // receipt_status serves as a device probe here, and on success the raw reply JSON
                // is returned as the result value.
                var resp = Request("receipt_status", null, QUICK_TIMEOUT_MS);
                if (resp.IsConnError) return Result<string>.Fail(_deviceNotConnectionMessage);
                if (!resp.Ok) return Result<string>.Fail(resp.Message, resp.ErrorNumber());

                return Result<string>.Instance(true, "", resp.Raw);
            }
            catch (Exception ex)
            {
                if (_diag.Enabled) _diag.Log("[GETINFO-EX] " + ex.Message);
                return Result<string>.Fail(_deviceNotConnectionMessage);
            }
        }

        #endregion

        #region bağlantı

        /// <summary>Operasyon oturumu var mı; yoksa eşleştirme kimlik bilgisiyle (varsa) bağlanır, hiçse IP'den türetir.</summary>
        private bool EnsureConnected(out string error)
        {
            error = null;
            // A live socket is reused as is, so a changed IP or a new pairing takes effect only
            // once the socket is closed or disposed.
            if (_sock != null && _sock.IsAlive) return true;

            // The pairing is loaded once and cached; if Load yields null, url stays empty and the
            // IP fallback below is used.
            if (_pairing == null) _pairing = _store.Load();
            string url = _pairing?.reconnectUrl;
            if (url.ExEmpty())
            {
                if (cashRegister.Ip.ExEmpty())
                {
                    error = _notPairedMessage;
                    return false;
                }
                url = "wss://" + cashRegister.Ip + ":" + OPS_PORT + "/orders";
            }

            // An existing but dead socket object is reconnected in place rather than replaced.
            if (_sock == null) _sock = new LandedorWebSocket(_diag);
            if (!_sock.Connect(url, _pairing?.rootCAPEM, out var connError))
            {
                error = _deviceNotConnectionMessage;
                _diag.Log("[ENSURE-CONNECT-FAIL] " + url + "  " + connError);
                return false;
            }
            // Yeni oturum: kasiyer girişi ve aktif fiş sıfırlanır.
            _loggedInCashier = null;
            _receiptId = null;
            return true;
        }

        /// <summary>Tek istek: gönder, izleyip İLK data.type=type yanıtını (+aradaki hata mesaj/tiplerini) al.</summary>
        private LandedorMessage Request(string type, object data, int timeoutMs, Action<string> onProgress = null)
        {
            // Each request reconnects on demand, so callers that already called EnsureConnected
            // just hit the IsAlive shortcut here.
            if (!EnsureConnected(out var connError))
            {
                return LandedorMessage.ConnError(connError.ExEmpty() ? _deviceNotConnectionMessage : connError);
            }

            string body;
            // A serialization exception is returned as a connection-type message rather than
            // thrown.
            try { body = JsonConvert.SerializeObject(new LandedorRequest { type = type, data = data }, _jsonSettings); }
            catch (Exception ex) { return LandedorMessage.ConnError(ex.Message); }

            // Called before sending, so whatever it discards from earlier exchanges is not matched
            // against this request's reply.
            _sock.DrainPending();
            if (!_sock.Send(body, out var sendError))
            {
                return LandedorMessage.ConnError(sendError.ExEmpty() ? _deviceNotConnectionMessage : sendError);
            }

            string lastProgress = null;
            var watch = Stopwatch.StartNew();
            // Polls in slices of at most one second, so a closed socket or an expired deadline is
            // noticed within about a second; e.g. with 15000 ms and 14600 elapsed, the last
            // receive waits 400 ms.
            while (watch.ElapsedMilliseconds <= timeoutMs)
            {
                if (_sock.Closed) return LandedorMessage.ConnError(_deviceNotConnectionMessage);
                int remaining = (int)(timeoutMs - watch.ElapsedMilliseconds);
                if (remaining <= 0) break;

                if (_sock.TryReceive(Math.Min(remaining, 1000), out string text))
                {
                    var msg = LandedorMessage.Parse(text);
                    // The wait ends at the first message whose type equals the request type
                    // (case-insensitive) or that is flagged as an error; an error of any type ends
                    // it, so an unrelated error reply is handed to this caller.
                    if (string.Equals(msg.Type, type, StringComparison.OrdinalIgnoreCase) || msg.IsError)
                    {
                        return msg;
                    }
                    // Ara ilerleme mesajlarını tekrarları bastırarak bildir.
                    var progress = msg.Message;
                    if (!progress.ExEmpty() && !string.Equals(progress, lastProgress, StringComparison.Ordinal))
                    {
                        lastProgress = progress;
                        // Exceptions from the progress callback are swallowed so a UI handler
                        // cannot abort the wait.
                        try { onProgress?.Invoke(progress); } catch { }
                    }
                    if (_diag.Enabled) _diag.Log("[INTERIM] " + text);
                }
            }
            // Reached only when the deadline passes without a matching reply or error.
            return LandedorMessage.Timeout();
        }

        #endregion

        #region açık fiş

        public Result<string> PrintReceipt(ReceiptModel receipt)
        {
            try
            {
                // Expense receipts go entirely through the refund path and never open a sale
                // document.
                if (receipt != null && receipt.ReceiptType == ReceiptType.Expense)
                {
                    return _Refund(receipt);
                }

                if (!EnsureConnected(out string error))
                {
                    return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
                }

                // A non-null result means a pending receipt for this same table could not be
                // checked, and the sale is refused.
                var pending = CheckPendingDocument(receipt);
                if (pending != null) return pending;

                // Per-sale state is cleared before anything is sent, so a previous receipt's id,
                // payment reply or voucher fallback cannot carry over.
                _receiptId = null;
                _lastPaymentResponse = null;
                _forceGenericVoucher = false;

                // The login result is ignored; _Login always reports success.
                _Login();
                // The order matters because each step uses state left by the one before: _SendItem
                // adds to the _receiptId from _StartDocument, _Payment pays that receipt, and
                // _EndReceipt reads _lastPaymentResponse. _HasOpenedDocumentClose first cancels
                // any receipt the device still has open.
                return _HasOpenedDocumentClose()
                    .Execute(_StartDocument, receipt)
                    .Execute(_SendItem, receipt)
                    .Execute(_Payment, receipt)
                    .Execute(_EndReceipt, receipt);
            }
            catch (Exception ex)
            {
                if (_diag.Enabled) _diag.Log("[PRINTRECEIPT-EX] " + ex.Message);
                // Exceptions are logged and rethrown, unlike Report and GetInfo, which turn them
                // into failed results.
                throw;
            }
        }

        public Result<string> _StartDocument(ReceiptModel receipt)
        {
            // Only receipt types that map to an invoice document type send open_receipt; for all
            // others docType is null.
            var docType = LandedorMapper.GetInvoiceDocType(receipt.ReceiptType);
            if (docType == null)
            {
                // Fatura tipi yok: cihaz fişi add_item ile kendisi açar.
                _receiptId = null;
                return Result<string>.Success();
            }

            var data = new LandedorOpenReceiptData { invoice = LandedorMapper.MapInvoice(receipt, docType) };
            var resp = Request("open_receipt", data, QUICK_TIMEOUT_MS, receipt.ChangeWaitingMessage);

            if (!resp.Ok) return DeviceFail("_StartDocument_", resp);

            // A reply without a receiptId keeps whatever _receiptId already holds.
            string received = ReadReceiptId(resp);
            if (!received.ExEmpty()) _receiptId = received;
            return Result<string>.Success();
        }

        public Result<string> _SendItem(ReceiptModel receipt)
        {
            // An empty or missing item list fails before any device call.
            if (receipt?.Items == null || receipt.Items.Count == 0)
            {
                return Result<string>.Fail("Fiş için ürün bulunamadı.");
            }

            // After one successful lookup the department list is cached for the life of the
            // instance.
            EnsureDepartments();

            // Kısım gerçekten cihazda tanımlı mı
            if (_validDeptIds != null && _validDeptIds.Count > 0)
            {
                foreach (var it in receipt.Items)
                {
                    // Items with a zero or negative discounted total are skipped. An item passes
                    // if its DepId is a device department or its VAT rate maps to one, e.g. VAT 10
                    // passes when any department reports tax 10. The check runs only when the
                    // device returned departments.
                    if (it.DiscountedTotal() <= 0) continue;
                    bool ok = _validDeptIds.Contains(it.DepId)
                              || (_vatToDept != null && _vatToDept.ContainsKey((int)it.Vat));
                    if (!ok)
                    {
                        return Result<string>.Fail("Cihazda %" + (int)it.Vat + " KDV oranlı kısım tanımlı değil. Cihaz menüsünden o KDV oranında bir kısım ekleyin.");
                    }
                }
            }

            // SetItems gets the current receipt id and both department maps; if it returns no
            // lines, the sale fails without sending add_item.
            var data = new LandedorAddItemData
            {
                item = LandedorMapper.SetItems(receipt, _receiptId, _vatToDept, _validDeptIds)
            };
            if (data.item.Count == 0)
            {
                return Result<string>.Fail("Fiş için ürün bulunamadı.");
            }

            var resp = Request("add_item", data, ITEM_TIMEOUT_MS, receipt.ChangeWaitingMessage);

            // "Fiş iptal edilmiş" yanıtında cihazın toparlanması için birkaç deneme daha yap.
            int cancelRetry = 0;
            // Up to 15 retries 800 ms apart (about 12 s of sleeping plus each request's own wait),
            // only while the reply is a non-connection failure mentioning 'iptal edilmiş'.
            while (!resp.IsConnError && !resp.Ok && IsCancelledReceiptError(resp.Message) && cancelRetry < 15)
            {
                cancelRetry++;
                // The waiting message is shown once, on the first retry only.
                if (cancelRetry == 1)
                {
                    try
                    {
                        receipt.ChangeWaitingMessage?.Invoke("Önceki fiş iptali tamamlanıyor, bekleyiniz...");
                    }
                    catch { }
                }
                if (_diag.Enabled) _diag.Log("[ADD-RETRY] 'Fiş iptal edilmiş' -> " + cancelRetry + ". deneme");
                Thread.Sleep(800);
                resp = Request("add_item", data, ITEM_TIMEOUT_MS, receipt.ChangeWaitingMessage);
            }

            if (!resp.Ok) return DeviceFail("_SendItem_", resp);

            string received = ReadReceiptId(resp);
            if (!received.ExEmpty()) _receiptId = received;

            // add_item'ın yanıtı receiptId'siz gelirse status ile fiş kimliğini al
            if (_receiptId.ExEmpty())
            {
                // Any failure of this lookup is ignored; the sale continues without a receipt id.
                try
                {
                    var st = Request("receipt_status", null, STATUS_TIMEOUT_MS);
                    if (st.Ok)
                    {
                        string sid = ReadReceiptId(st);
                        if (!sid.ExEmpty()) _receiptId = sid;
                    }
                }
                catch { }
            }

            // Fiş kimliği ödemeye geçmeden önce kaydedilir (mükerrer fiş koruması).
            if (!_receiptId.ExEmpty())
            {
                // Stored on the receipt and passed to the caller's callback before payment, so a
                // later sale can run CheckPendingDocument against it; callback exceptions are
                // swallowed.
                receipt.PendingDocumentId = _receiptId;
                try { receipt.ReceiptDocumentNumberSet?.Invoke(_receiptId, receipt.Url); }
                catch { }
            }
            else if (_diag.Enabled)
            {
                _diag.Log("[WRITE-AHEAD] receiptId alınamadı -> bu fiş için mükerrer koruması sınırlı");
            }

            return Result<string>.Success();
        }

        public Result<string> _Payment(ReceiptModel receipt)
        {
            int cancelRetry = 0;
            while (true)
            {
                cancelRetry++;
                if (cancelRetry > 25) return Result<string>.Fail("Ödeme tamamlanamadı (çok fazla yeniden deneme)");

                // Cihazda yemek kartı uygulaması varsa sağlayıcıya özel ödeme tipi kullanılır.
                bool useCcVoucher = cashRegister.HasFoodCardApp && !_forceGenericVoucher;

                // The voucher choice is recomputed on every pass, so a fallback set further down
                // takes effect on the next request.
                var data = LandedorMapper.MapPayment(receipt, _receiptId, useCcVoucher);
                var resp = Request("payment", data, receipt.TimeOutMilliseconds, receipt.ChangeWaitingMessage);

                // A connection lost during payment may leave the receipt open on the device, so
                // its id and table are remembered for the next sale's pending check.
                if (resp.IsConnError)
                {
                    SetPending(receipt);
                    return Result<string>.Fail(_deviceNotConnectionMessage);
                }
                if (resp.Ok)
                {
                    _lastPaymentResponse = resp;
                    return Result<string>.Success();
                }

                // The generic-voucher fallback is tried at most once: only when not already
                // forced, when the receipt has a food-card payment, and when the message matches
                // the voucher-inactive texts.
                if (!_forceGenericVoucher && HasVoucherPayment(receipt) && IsVoucherInactiveError(resp.Message))
                {
                    _forceGenericVoucher = true;
                    if (_diag.Enabled) _diag.Log("[YEMEKCEKI] sağlayıcı tipi aktif değil -> genel (6) ile yeniden: " + resp.Message);
                    continue;
                }

                // Kart ödemesi başarısız: kasiyere banka ile tekrar dene / nakde çevir seçeneği sun.
                if (HasCardPayment(receipt) && receipt.TryAgainBank != null)
                {
                    // Bank resends the same payments; Cash rewrites every card payment on the
                    // receipt to cash before resending; any other answer aborts the sale. The
                    // 25-pass limit above bounds all these retries together.
                    var nextBank = receipt.TryAgainBank.Invoke(resp.Message);
                    if (nextBank == BankErrorRefreshType.Bank) continue;
                    if (nextBank == BankErrorRefreshType.Cash)
                    {
                        ConvertCardPaymentsToCash(receipt);
                        continue;
                    }
                    return Result<string>.Fail("Kasiyer yeniden denemekten vazgeçti");
                }
                // Failures without a card payment or a retry callback are not retried.
                return DeviceFail("_Payment_", resp);
            }
        }

        public Result<string> _EndReceipt(ReceiptModel receipt)
        {
            // No separate close request is sent; the final receipt data is read from the stored
            // payment reply.
            var resp = _lastPaymentResponse;
            if (resp == null)
            {
                return Result<string>.Fail("Ödeme yanıtı alınamadı");
            }

            ApplyReceiptResult(receipt, resp);
            // Clearing the pending fields marks the sale complete, so the next sale from this
            // table skips the pending check.
            _receiptId = null;
            _lastPaymentResponse = null;
            _pendingReceiptId = null;
            _pendingPosId = 0;
            return Result<string>.Success();
        }

        /// <summary>
        /// Ödeme yanıtındaki fiş sonuç alanlarını ReceiptModel'e işler
        /// (receiptId, zNo, receiptNo/fiscalReceiptNo, fiscalCodeAndNumber, kart bilgileri).
        /// </summary>
        private void ApplyReceiptResult(ReceiptModel receipt, LandedorMessage r)
        {
            // The full raw reply is kept even when none of the fields below can be parsed.
            receipt.Response = r.Raw;

            var root = r.Data;
            string receiptId = root?["receiptId"]?.ToString();
            if (!receiptId.ExEmpty())
            {
                // receiptId sets both ids; SortDocumentID may be overwritten below by
                // fiscalCodeAndNumber.
                receipt.SortDocumentID = receiptId;
                receipt.DocumentID = receiptId;
            }

            // `receipt` alanı nesne değilse yalnızca kök alanlar işlenir.
            var subTok = root?["receipt"];
            JObject sub = subTok as JObject;
            if (sub != null)
            {
                int? zNo = ReadIntSafe(sub["zNo"]);
                // receiptNo wins over fiscalReceiptNo; a missing or non-integer value leaves the
                // receipt field unchanged.
                int? fiscalReceiptNo = ReadIntSafe(sub["receiptNo"]) ?? ReadIntSafe(sub["fiscalReceiptNo"]);
                if (zNo.HasValue) receipt.ZNumber = zNo.Value;
                if (fiscalReceiptNo.HasValue) receipt.ReceiptNumber = fiscalReceiptNo.Value;

                string fiscalCodeAndNumber = sub["fiscalCodeAndNumber"]?.ToString();
                if (!fiscalCodeAndNumber.ExEmpty()) receipt.SortDocumentID = fiscalCodeAndNumber;
            }
            else if (_diag.Enabled)
            {
                _diag.Log("[APPLY-WARN] payment yanıtında 'receipt' nesnesi yok/uyumsuz" + (subTok != null ? " (tip=" + subTok.Type + ")" : "") + ": " + r.Raw);
            }

            // Card details are read from the root object, not from the receipt sub-object.
            ApplyCardPayment(receipt, root);
        }

        // Kart ödemesinin banka (acqId/acqName) ve referans bilgilerini ilk kart ödemesine aktarır.
        private void ApplyCardPayment(ReceiptModel receipt, JObject data)
        {
            var cc = data?["ccPayment"] as JObject;
            if (cc == null || receipt?.Payments == null) return;

            // acqId defaults to 0 when it is absent or not an integer; rrn is used only when
            // bankRefNo is empty.
            int acqId = ReadIntSafe(cc["acqId"]) ?? 0;
            string acqName = cc["acqName"]?.ToString();
            string bankRefNo = cc["bankRefNo"]?.ToString();
            if (bankRefNo.ExEmpty()) bankRefNo = cc["rrn"]?.ToString();

            // Only the first card payment receives the bank data, even when the receipt has
            // several.
            PaymentItem target = null;
            foreach (var p in receipt.Payments)
            {
                if (p.PaymentType == PaymentType.CreditCard || p.PaymentType == PaymentType.ExternalCreditCard)
                {
                    target = p;
                    break;
                }
            }
            if (target == null) return;

            if (acqId > 0) target.BankId = acqId;
            if (!bankRefNo.ExEmpty()) target.BankReferenceNo = bankRefNo;
            // acqName is used only when no positive acquirer id came back and ReferansName is
            // still empty.
            if (acqId <= 0 && !acqName.ExEmpty() && target.ReferansName.ExEmpty()) target.ReferansName = acqName;

            // Set only when both parts exist, e.g. acqId 12 and reference ABC give "12|ABC".
            if (acqId > 0 && !bankRefNo.ExEmpty()) receipt.ResponseBank = acqId + "|" + bankRefNo;

            if (_diag.Enabled) _diag.Log("[KART] acqId=" + acqId + " acqName=" + acqName + " bankRef=" + bankRefNo);
        }

        #endregion

        #region iade

        /// <summary>
        /// İade: eski sipariş/referans bilgisi varsa matched_refund, yoksa unmatched_refund.
        /// </summary>
        private Result<string> _Refund(ReceiptModel receipt)
        {
            if (!EnsureConnected(out string error))
            {
                return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
            }

            // Either an old order id or an old reference text is enough to select matched_refund.
            string type = (!receipt.OldOrderId.ExEmpty() || !receipt.OldRefNumberText.ExEmpty())
                ? "matched_refund"
                : "unmatched_refund";
            var resp = Request(type, null, receipt.TimeOutMilliseconds, receipt.ChangeWaitingMessage);

            // DeviceFail maps connection errors and the sale-screen text to their fixed messages;
            // other failures get the prefix and the device error number.
            return resp.Ok ? Result<string>.Success() : DeviceFail("İade alınamadı - ", resp);
        }

        #endregion

        #region iptal

        public Result<string> CancelReceipt(ReceiptModel receipt)
        {
            try
            {
                // With no items, nothing is rebuilt and only cancel_receipt is sent for whatever
                // the device has open.
                bool dryRun = receipt?.Items == null || receipt.Items.Count == 0;

                if (!EnsureConnected(out string error))
                {
                    return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
                }

                if (dryRun)
                {
                    return _CancelDocument(receipt);
                }

                // With items, the receipt is first rebuilt on the device (open, add items) and
                // then cancelled, so the cancel applies to a receipt carrying these lines.
                _receiptId = null;
                return _HasOpenedDocumentClose()
                    .Execute(_StartDocument, receipt)
                    .Execute(_SendItem, receipt)
                    .Execute(_CancelDocument, receipt);
            }
            catch (Exception ex)
            {
                if (_diag.Enabled) _diag.Log("[CANCELRECEIPT-EX] " + ex.Message);
                throw;
            }
        }

        public Result<string> CancelReceipt(string documentID)
        {
            // Sends cancel_receipt for the device's open receipt, with no progress callback.
            return _CancelDocument(null);
        }

        private Result<string> _CancelDocument(ReceiptModel receipt)
        {
            if (!EnsureConnected(out string error))
            {
                return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
            }

            var resp = Request("cancel_receipt", null, QUICK_TIMEOUT_MS, receipt?.ChangeWaitingMessage);
            // Local receipt and pending state is cleared before the reply is checked, so even a
            // failed or timed-out cancel forgets the receipt.
            _receiptId = null;
            _pendingReceiptId = null;
            _pendingPosId = 0;
            if (resp.IsConnError) return Result<string>.Fail(_deviceNotConnectionMessage);
            // The failure text is prefixed with FisIptal_ and carries the device error number.
            return resp.Ok ? Result<string>.Success() : Result<string>.Fail("FisIptal_" + resp.Message, resp.ErrorNumber());
        }

        #endregion

        #region Z/X Rapor

        public Result<string> XReport() => Report("x_report", "X Raporu alınamadı");

        public Result<string> ZReport() => Report("z_report", "Z Raporu alınamadı");

        private Result<string> Report(string type, string failMessage)
        {
            try
            {
                if (!EnsureConnected(out string error))
                {
                    return Result<string>.Fail(error.ExEmpty() ? _deviceNotConnectionMessage : error);
                }

                // Reports get the longest wait, and the raw reply is returned as the success
                // value.
                var resp = Request(type, null, REPORT_TIMEOUT_MS);
                if (resp.IsConnError) return Result<string>.Fail(_deviceNotConnectionMessage);
                return resp.Ok
                    ? Result<string>.Instance(true, "", resp.Raw)
                    : Result<string>.Fail(failMessage + " - " + resp.Message, resp.ErrorNumber());
            }
            catch (Exception ex)
            {
                // Unlike Init and GetInfo, the exception's own message is returned.
                return Result<string>.Fail(ex.Message);
            }
        }

        #endregion

        #region desteklenmeyenler

        /// <summary>
        /// Unsupported operations fail with fixed texts; drawer, settings and key-lock calls
        /// succeed without touching the device.
        /// </summary>
        public Result<string> ZEndReportcopy() => Result<string>.Fail("Z raporu kopyası desteklenmiyor");
        public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate) => Result<string>.Fail("Tarih aralıklı rapor desteklenmiyor");
        public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber) => Result<string>.Fail("Numara aralıklı rapor desteklenmiyor");
        public Result<string> BankReport() => Result<string>.Fail(Constants.BankReportConnot);
        public Result<string> CashDrawerOpen() => Result<string>.Success();
        public Result<string> LoadSetting(SettingModel setting) => Result<string>.Success();
        public Result<string> KeyLock() => Result<string>.Success();
        public Result<string> KeyUnlock() => Result<string>.Success();
        public Result<string> PrintPay(ReceiptModel receipt) => Result<string>.Fail("Tahsilat fişi desteklenmiyor");

        #endregion

        #region özel metotlar

        /// <summary>Eşleştirme oturumu: 3001 → pair → eşleştirme bilgisi saklanır, sonraki bağlantı 3000'e yapılır.</summary>
        public Result<string> _Pair()
        {
            string ip = cashRegister.Ip;
            if (ip.ExEmpty()) return Result<string>.Fail("IP adresi girilmemiş");

            // Pairing uses its own plain-ws socket on 3001 without a CA, separate from _sock; the
            // finally block always disposes it.
            string url = "ws://" + ip + ":" + PAIR_PORT + "/orders";
            var sock = new LandedorWebSocket(_diag);
            try
            {
                if (!sock.Connect(url, null, out var connError))
                {
                    _diag.Log("[PAIR-CONNECT-FAIL] " + url + "  " + connError);
                    return Result<string>.Fail(_deviceNotConnectionMessage);
                }

                // The machine name identifies this terminal; HardwareId is sent as macAddress only
                // when set, and the serializer settings drop it otherwise.
                var pairReq = new LandedorPairRequest
                {
                    deviceName = SafeMachineName(),
                    macAddress = cashRegister.HardwareId.ExEmpty() ? null : cashRegister.HardwareId,
                };
                string body = JsonConvert.SerializeObject(new LandedorRequest { type = "pair", data = pairReq }, _jsonSettings);

                sock.DrainPending();
                if (!sock.Send(body, out var sendError))
                {
                    return Result<string>.Fail(_deviceNotConnectionMessage);
                }

                var watch = Stopwatch.StartNew();
                // Same wait pattern as Request, but fixed at 30 s with one-second polls; interim
                // messages are only logged.
                while (watch.ElapsedMilliseconds <= PAIRING_TIMEOUT_MS)
                {
                    if (sock.Closed) return Result<string>.Fail(_deviceNotConnectionMessage);
                    if (sock.TryReceive(1000, out string text))
                    {
                        var msg = LandedorMessage.Parse(text);
                        if (string.Equals(msg.Type, "pair", StringComparison.OrdinalIgnoreCase) || msg.IsError)
                        {
                            if (!msg.Ok)
                            {
                                return Result<string>.Fail("Eşleştirme başarısız - " + msg.Message);
                            }
                            var pd = msg.DataAs<LandedorPairData>();
                            string reconnectUrl = pd?.reconnectUrl;
                            // A reply without reconnectUrl falls back to wss on port 3000 at the
                            // same IP.
                            if (reconnectUrl.ExEmpty()) reconnectUrl = "wss://" + ip + ":" + OPS_PORT + "/orders";

                            var pairing = new LandedorPairing
                            {
                                reconnectUrl = reconnectUrl,
                                rootCAPEM = pd?.rootCAPEM,
                                pairingId = pd?.pairingId,
                                deviceSerial = pd?.deviceSerial,
                                ip = ip,
                            };
                            // The pairing is saved before the in-memory state is swapped;
                            // disposing the old operational socket makes the next EnsureConnected
                            // use the new URL and root CA.
                            _store.Save(pairing);
                            _pairing = pairing;
                            _sock?.Dispose();
                            _sock = null; // sonraki bağlantı yeni eşleştirme bilgisiyle kurulur
                            // The device serial, possibly null, is returned as the success value.
                            return Result<string>.Success(pd?.deviceSerial);
                        }
                        if (_diag.Enabled) _diag.Log("[PAIR-INTERIM] " + text);
                    }
                }
                return Result<string>.Fail("Eşleştirme zaman aşımına uğradı. Cihazı eşleşme/servis moduna alıp tekrar deneyin.");
            }
            catch (Exception ex)
            {
                _diag.Log("[PAIR-EX] " + ex.Message);
                return Result<string>.Fail(_deviceNotConnectionMessage);
            }
            finally
            {
                sock.Dispose();
            }
        }

        /// <summary>Cihazda açık fiş varsa iptal eder.</summary>
        public Result<string> _HasOpenedDocumentClose()
        {
            try
            {
                // Only an OPEN status triggers cancel_receipt. The cancel reply is ignored and any
                // exception is swallowed, so this step always succeeds.
                var resp = Request("receipt_status", null, QUICK_TIMEOUT_MS);
                if (resp.Ok && IsReceiptOpen(resp))
                {
                    Request("cancel_receipt", null, QUICK_TIMEOUT_MS);
                }
            }
            catch { }
            // Clearing here means _StartDocument starts with no receipt id.
            _receiptId = null;
            return Result<string>.Success();
        }

        /// <summary>
        /// Always succeeds without contacting the device.
        /// </summary>
        public Result<string> _Ping() => Result<string>.Success();

        /// <summary>Tanımlı kasiyerle cihaza giriş yapar; başarısızlık satışı engellemez.</summary>
        public Result<string> _Login()
        {
            string cashier = cashRegister?.LoginModel?.Name;
            // A missing cashier name, a failed connection, or the same cashier already logged in
            // this session all skip the request.
            if (cashier.ExEmpty()) return Result<string>.Success();
            if (!EnsureConnected(out string error)) return Result<string>.Success();
            if (string.Equals(_loggedInCashier, cashier, StringComparison.Ordinal)) return Result<string>.Success();

            string password = cashRegister.LoginModel.Password ?? "";
            // A null password is sent as an empty string; the 5 s limit bounds the delay a failed
            // login adds to the sale.
            var resp = Request("cashier_login", new { name = cashier, password = password }, STATUS_TIMEOUT_MS);
            if (resp.Ok)
            {
                _loggedInCashier = cashier;
                if (_diag.Enabled) _diag.Log("[KASIYER] giriş OK: " + cashier);
            }
            else if (_diag.Enabled)
            {
                _diag.Log("[KASIYER] giriş atlandı/başarısız (" + cashier + "): " + resp.Message);
            }
            return Result<string>.Success();
        }

        /// <summary>
        /// These steps make no device call and always report success.
        /// </summary>
        public Result<string> _GetOpenDocument() => Result<string>.Success();

        public Result<string> _CloseDocument(ReceiptModel receipt) => Result<string>.Success();

        public Result<string> _SetModeSale() => Result<string>.Success();

        /// <summary>Yarım kalan fişin durumunu kontrol eder; aynı masanın bekleyen fişi için cihaza ulaşılamazsa hata döner.</summary>
        private Result<string> CheckPendingDocument(ReceiptModel receipt)
        {
            // The in-memory pending id is used only for the same table; otherwise the id stored on
            // the receipt itself is checked.
            bool samePos = !_pendingReceiptId.ExEmpty() && receipt.PosId == _pendingPosId;
            string id = samePos ? _pendingReceiptId : receipt.PendingDocumentId;
            // An empty id, or one with no '-', skips the check entirely.
            if (id.ExEmpty() || id.IndexOf('-') < 0)
            {
                return null;
            }

            try
            {
                var resp = Request("receipt_status", null, QUICK_TIMEOUT_MS);
                if (resp.IsConnError)
                {
                    // When the device is unreachable, only the table that owns the pending receipt
                    // is blocked; other tables proceed.
                    return samePos ? Result<string>.Fail(_deviceNotConnectionMessage) : null;
                }

                // Whether or not the open receipt matches the id, pending state is cleared and the
                // sale goes on; the following _HasOpenedDocumentClose cancels anything still open.
                if (resp.Ok && IsReceiptOpen(resp))
                {
                    string openId = ReadReceiptId(resp);
                    if (openId.ExEmpty() || string.Equals(openId, id, StringComparison.OrdinalIgnoreCase))
                    {
                        ClearPending(receipt);
                        return null;
                    }
                }

                ClearPending(receipt);
                return null;
            }
            catch (Exception ex)
            {
                if (_diag.Enabled) _diag.Log("[CHECK-PENDING-EX] " + ex.Message);
                return samePos ? Result<string>.Fail(_deviceNotConnectionMessage) : null;
            }
        }

        /// <summary>Ödeme sırasında bağlantı koparsa açık kalan fişi hatırla.</summary>
        private void SetPending(ReceiptModel receipt)
        {
            // Copies the current _receiptId, which is null if no reply ever supplied one.
            _pendingReceiptId = _receiptId;
            _pendingPosId = (receipt != null) ? receipt.PosId : 0;
            if (receipt != null) receipt.PendingDocumentId = _receiptId;
        }

        private void ClearPending(ReceiptModel receipt)
        {
            _pendingReceiptId = null;
            _pendingPosId = 0;
            if (receipt != null) receipt.PendingDocumentId = null;
        }

        /// <summary>Cihazın tanımlı kısımlarını bir kez çek (get_departments) → KDV haritası ve geçerli id'ler.</summary>
        private void EnsureDepartments()
        {
            // A cached map short-circuits. Every failure below returns before assignment, leaving
            // both fields null so the next sale tries again.
            if (_vatToDept != null) return;

            var vatMap = new Dictionary<int, int>();
            var validIds = new HashSet<int>();
            try
            {
                var resp = Request("get_departments", null, STATUS_TIMEOUT_MS);
                // Departments are read from the data array of the raw JSON; a failed reply or a
                // non-array payload gives up.
                var data = resp.Ok ? resp.Json?["data"] as JArray : null;
                if (data == null) return;
                foreach (JToken d in data)
                {
                    int? id = ReadIntSafe(d["id"]);
                    int? tax = ReadIntSafe(d["tax"]);
                    if (!id.HasValue) continue;
                    validIds.Add(id.Value);
                    // The first department listed for a tax rate wins, e.g. ids 3 and 5 both with
                    // tax 20 map 20 to 3. Every id still counts as valid.
                    if (tax.HasValue && !vatMap.ContainsKey(tax.Value)) vatMap[tax.Value] = id.Value;
                }
                // An empty list is treated like a failure and not cached.
                if (validIds.Count == 0) return;
            }
            catch
            {
                return; // hata olursa harita boş, cihaz kendi default'unu kullanır
            }

            _vatToDept = vatMap;
            _validDeptIds = validIds;
        }

        /// <summary>Açık soketi kapatır.</summary>
        public void Dispose()
        {
            // Disposal errors are ignored; clearing the field makes the next operation build a new
            // socket.
            try { _sock?.Dispose(); } catch { }
            _sock = null;
        }

        #endregion

        #region yardımcılar

        private static bool IsReceiptOpen(LandedorMessage r)
        {
            try
            {
                var root = r.Data;
                string status = root?["status"]?.ToString();
                // The match is case-insensitive; missing data or a missing status counts as not
                // open.
                return string.Equals(status, "OPEN", StringComparison.OrdinalIgnoreCase);
            }
            catch
            {
                return false;
            }
        }

        private static string ReadReceiptId(LandedorMessage r)
        {
            var root = r.Data;
            if (root == null) return null;
            // The root receiptId is tried first, then receipt.receiptId; null when neither is
            // present.
            string id = root["receiptId"]?.ToString();
            if (!id.ExEmpty()) return id;
            return (root["receipt"] as JObject)?["receiptId"]?.ToString();
        }

        private static bool HasCardPayment(ReceiptModel receipt)
        {
            if (receipt?.Payments == null) return false;
            foreach (var p in receipt.Payments)
            {
                if (p.PaymentType == PaymentType.CreditCard || p.PaymentType == PaymentType.ExternalCreditCard)
                {
                    return true;
                }
            }
            return false;
        }

        private static void ConvertCardPaymentsToCash(ReceiptModel receipt)
        {
            if (receipt?.Payments == null) return;
            foreach (var p in receipt.Payments)
            {
                if (p.PaymentType == PaymentType.CreditCard || p.PaymentType == PaymentType.ExternalCreditCard)
                {
                    // The caller's payment list is changed in place, so the switch to cash stays
                    // on the receipt after the sale.
                    p.PaymentType = PaymentType.Cash;
                }
            }
        }

        private static bool HasVoucherPayment(ReceiptModel receipt)
        {
            if (receipt?.Payments == null) return false;
            foreach (var p in receipt.Payments)
            {
                if (p.PaymentType == PaymentType.FoodCard || p.PaymentType == PaymentType.ExternalFoodCard)
                {
                    return true;
                }
            }
            return false;
        }

        private static bool IsVoucherInactiveError(string message)
        {
            if (message.ExEmpty()) return false;
            // Any message containing 'FOOD_CARD' counts, as do 'tanımlı değil' and 'aktif değil',
            // so an unrelated reply with those words on a voucher receipt also triggers the
            // generic fallback.
            return (message.IndexOf("tanımlı değil", StringComparison.OrdinalIgnoreCase) >= 0 ||
                    message.IndexOf("aktif değil", StringComparison.OrdinalIgnoreCase) >= 0)
                   || message.IndexOf("FOOD_CARD", StringComparison.OrdinalIgnoreCase) >= 0;
        }

        private static bool IsCancelledReceiptError(string message)
        {
            if (message.ExEmpty()) return false;
            return message.IndexOf("iptal edilmiş", StringComparison.OrdinalIgnoreCase) >= 0;
        }

        private static bool IsSaleScreenInactive(string message)
        {
            if (message.ExEmpty()) return false;
            // Either text marks the device as not on its sale screen, which DeviceFail turns into
            // _saleScreenInactiveMessage.
            return message.IndexOf("Satış ekranı aktif değil", StringComparison.OrdinalIgnoreCase) >= 0
                   || message.IndexOf("ön planda değil", StringComparison.OrdinalIgnoreCase) >= 0;
        }

        /// <summary>Cihaz tarafı hatayı + cihaz uygulamanın bilinen özel durumlarına çevirir.</summary>
        private Result<string> DeviceFail(string prefix, LandedorMessage r)
        {
            // The order matters: connection errors win over the sale-screen check, and only then
            // the prefixed device message is used.
            if (r.IsConnError) return Result<string>.Fail(_deviceNotConnectionMessage);
            if (IsSaleScreenInactive(r.Message)) return Result<string>.Fail(_saleScreenInactiveMessage);
            return Result<string>.Fail(prefix + r.Message, r.ErrorNumber());
        }

        private static string SafeMachineName()
        {
            // Falls back to "POS" if the machine name cannot be read.
            try { return Environment.MachineName; } catch { return "POS"; }
        }

        private static int? ReadIntSafe(JToken token)
        {
            // Objects, arrays and JSON null give null. Other tokens are parsed from their text, so
            // "12" and 12 both give 12, while 12.5 or "abc" give null.
            if (token == null || token.Type == JTokenType.Null || token.Type == JTokenType.Object || token.Type == JTokenType.Array) return null;
            if (int.TryParse(token.ToString(), NumberStyles.Integer, CultureInfo.InvariantCulture, out int v)) return v;
            return null;
        }

        #endregion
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
