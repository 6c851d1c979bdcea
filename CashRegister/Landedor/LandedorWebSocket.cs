/*
 * Keeps one WebSocket connection to the device and turns its event-driven receive side into a
 * blocking queue. Connect first honours a short failure cooldown. DoConnect then drops any old
 * socket, probes the host over TCP, opens the socket with certificate checks for wss, and reports
 * success only if the socket is alive. OnMessage pushes text frames into _incoming, and
 * DrainPending discards stale ones before a request so that TryReceive, which waits up to a
 * timeout, returns the reply. OnError and OnClose feed _lastError and _closed, which reset with
 * each new socket.
 */
using System;
using System.Collections.Concurrent;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.Security.Authentication;
using WebSocketSharp;
using Extensions;

namespace CashRegister.Landedor
{
    /// <summary>Cihazla WebSocket bağlantısı. Gelen text mesajlar kuyruğa alınır,
    /// TryReceive ile okunur.</summary>
    internal sealed class LandedorWebSocket : IDisposable
    {
        /// <summary>WebSocket bağlantısından önce yapılan TCP erişilebilirlik probe'unun zaman aşımı.</summary>
        private const int CONNECT_PROBE_MS = 3000;

        /// <summary>Başarısız bağlantıdan sonra bu süre içinde yeni deneme yapılmaz,
        /// son hata hemen döner.</summary>
        private const int CONNECT_FAIL_COOLDOWN_MS = 2500;

        private readonly LandedorDiag _diag;
        private WebSocket _ws;

        /// <summary>
        /// These fields remember the last failed attempt for the cooldown in Connect, and a success
        /// clears them.
        /// </summary>
        private bool _connectFailed;
        private int _connectFailTick;
        private string _connectFailError;

        /// <summary>
        /// Can be written from the socket's event callbacks while callers read them, hence
        /// volatile.
        /// </summary>
        private volatile bool _closed;
        private volatile string _lastError;

        /// <summary>OnMessage'ın eklediği text mesajlar.</summary>
        private readonly BlockingCollection<string> _incoming = new BlockingCollection<string>(new ConcurrentQueue<string>());

        public LandedorWebSocket(LandedorDiag diag)
        {
            _diag = diag;
        }

        public bool IsAlive
        {
            // Any exception from the library during the check is treated as not alive.
            get { try { return _ws != null && _ws.IsAlive; } catch { return false; } }
        }

        public bool Closed => _closed;

        /// <summary>Bağlantı başarısızlığı CONNECT_FAIL_COOLDOWN_MS süresince önbelleğe alınır;
        /// bu sürede DoConnect çağrılmadan son hata döner.</summary>
        public bool Connect(string url, string rootCaPem, out string error)
        {
            error = null;
            // Environment.TickCount wraps around, but unchecked int subtraction still gives the
            // right elapsed time across the wrap. Within 2500 ms of a failure, the cached error is
            // returned without touching the network.
            if (_connectFailed && Environment.TickCount - _connectFailTick < CONNECT_FAIL_COOLDOWN_MS)
            {
                error = _connectFailError.ExEmpty() ? "Cihaza ulaşılamadı" : _connectFailError;
                return false;
            }
            var ok = DoConnect(url, rootCaPem, out error);
            if (ok)
            {
                _connectFailed = false;
                _connectFailError = null;
            }
            else
            {
                _connectFailed = true;
                _connectFailTick = Environment.TickCount;
                _connectFailError = error;
            }
            return ok;
        }

        /// <param name="rootCaPem">Cihazın kök CA sertifikası (PEM); wss bağlantısında
        /// sunucu sertifikası buna göre doğrulanır.</param>
        private bool DoConnect(string url, string rootCaPem, out string error)
        {
            error = null;
            try
            {
                // The previous socket is disposed first, so a reconnect never leaves two sockets
                // feeding the same queue.
                CloseInternal();

                // Önce TCP probe: cihaz yoksa/cevap vermiyorsa CONNECT_PROBE_MS içinde vazgeç.
                if (!ProbeReachable(url, CONNECT_PROBE_MS, out error))
                {
                    _diag.Log("[PROBE-FAIL] " + url + "  " + error);
                    return false;
                }
                // The new socket comes with reset _closed and _lastError, so state from the old
                // connection does not carry over.
                _ws = new WebSocket(url);
                _closed = false;
                _lastError = null;
                if (url != null && url.StartsWith("wss", StringComparison.OrdinalIgnoreCase))
                {
                    // Sunucu sertifikası: sistem doğrulaması geçerse kabul, yoksa cihazın
                    // kök CA'sına zincirlenmesi şart.
                    _ws.SslConfiguration.ServerCertificateValidationCallback =
                        (s, cert, ch, errs) =>
                        {
                            // The result is logged inside the callback, so each accept or reject
                            // shows up in the diag file with the certificate subject.
                            bool accepted = ValidateDeviceCertificate(cert, errs, rootCaPem);
                            if (_diag.Enabled && cert != null)
                                _diag.Log((accepted ? "[SSL] cihaz sertifikası kabul edildi: " : "[SSL] cihaz sertifikası reddedildi: ") + cert.Subject);
                            return accepted;
                        };
                    ((WebSocketSharp.Net.ClientSslConfiguration)_ws.SslConfiguration).EnabledSslProtocols = SslProtocols.Tls | SslProtocols.Tls11 | SslProtocols.Tls12;
                }
                _ws.OnMessage += OnMessage;
                _ws.OnError += OnError;
                _ws.OnClose += OnClose;
                _ws.WaitTime = TimeSpan.FromSeconds(5);
                _ws.Connect();
                // OnError may have set _lastError during the connect attempt, and that text is
                // reported when the socket did not come alive.
                if (!_ws.IsAlive)
                {
                    error = _lastError.ExEmpty() ? "WebSocket bağlantısı kurulamadı" : _lastError;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                _diag.Log("[CONNECT-EX] " + url + "  " + ex.Message);
                return false;
            }
        }

        private static bool ValidateDeviceCertificate(X509Certificate cert, SslPolicyErrors errs, string rootCaPem)
        {
            // The order is: reject without a certificate, accept when the platform found no error,
            // reject when the server sent no certificate, and otherwise accept only a chain that
            // ends at the device root.
            if (cert == null) return false;
            if (errs == SslPolicyErrors.None) return true;
            if ((errs & SslPolicyErrors.RemoteCertificateNotAvailable) != 0) return false;
            X509Certificate2 root = ParsePem(rootCaPem);
            if (root == null) return false;
            try
            {
                using (var chain = new X509Chain())
                {
                    chain.ChainPolicy.RevocationMode = X509RevocationMode.NoCheck;
                    // Revocation is not checked and an unknown root is allowed while building, so
                    // the thumbprint comparison below decides whether the chain ends at the
                    // supplied root.
                    chain.ChainPolicy.VerificationFlags = X509VerificationFlags.AllowUnknownCertificateAuthority;
                    chain.ChainPolicy.ExtraStore.Add(root);
                    if (!chain.Build(new X509Certificate2(cert))) return false;
                    var top = chain.ChainElements[chain.ChainElements.Count - 1].Certificate;
                    return string.Equals(top.Thumbprint, root.Thumbprint, StringComparison.OrdinalIgnoreCase);
                }
            }
            catch { return false; }
        }

        private static X509Certificate2 ParsePem(string pem)
        {
            if (pem.ExEmpty()) return null;
            try
            {
                const string begin = "-----BEGIN CERTIFICATE-----";
                const string end = "-----END CERTIFICATE-----";
                int start = pem.IndexOf(begin, StringComparison.Ordinal);
                int stop = pem.IndexOf(end, StringComparison.Ordinal);
                // With BEGIN and END markers, the base64 between them is used; without them, the
                // whole string is treated as base64. Any decoding failure returns null, which
                // makes validation reject.
                string body = (start >= 0 && stop > start)
                    ? pem.Substring(start + begin.Length, stop - start - begin.Length)
                    : pem;
                body = body.Replace("\r", "").Replace("\n", "").Replace(" ", "").Trim();
                return new X509Certificate2(Convert.FromBase64String(body));
            }
            catch { return null; }
        }

        private void OnMessage(object sender, MessageEventArgs e)
        {
            try
            {
                if (e != null && e.IsText && e.Data != null)
                {
                    // Only text frames with data are queued; binary frames are ignored.
                    _incoming.Add(e.Data);
                    if (_diag.Enabled) _diag.Log("[RECV] " + e.Data);
                }
            }
            catch { }
        }

        private void OnError(object sender, ErrorEventArgs e)
        {
            _lastError = e?.Message;
            if (_diag.Enabled) _diag.Log("[WS-ERR] " + e?.Message);
        }

        private void OnClose(object sender, CloseEventArgs e)
        {
            // Closed then reads true until the next DoConnect creates a new socket.
            _closed = true;
            if (_diag.Enabled) _diag.Log($"[WS-CLOSE] code={e?.Code} reason={e?.Reason}");
        }

        /// <summary>Yeni bir cevap beklemeden önce kuyrukta bekleyen mesajları boşalt.</summary>
        public void DrainPending()
        {
            // Takes without waiting until the queue is empty, discarding replies left over from
            // earlier requests.
            while (_incoming.TryTake(out _, 0)) { }
        }

        public bool Send(string json, out string error)
        {
            error = null;
            try
            {
                if (_diag.Enabled) _diag.Log("[SEND] " + json);
                // Any exception from the send, including one from a socket that is not open,
                // becomes a false result with the exception message in error.
                _ws.Send(json);
                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                _diag.Log("[SEND-EX] " + ex.Message);
                return false;
            }
        }

        /// <param name="message">Gelen mesaj; süre içinde mesaj yoksa null.</param>
        public bool TryReceive(int timeoutMs, out string message)
        {
            message = null;
            // Waits up to timeoutMs for a queued message. It returns false with a null message on
            // timeout, and also false once the queue has been disposed.
            try { return _incoming.TryTake(out message, timeoutMs); }
            catch { return false; }
        }

        /// <summary>Connect'ten ÖNCE TCP bağlantısı dener (BeginConnect + zaman aşımı);
        /// bağlantı kurulursa soket hemen kapatılır.</summary>
        private static bool ProbeReachable(string url, int timeoutMs, out string error)
        {
            error = null;
            TcpClient tcp = null;
            try
            {
                var uri = new Uri(url);
                // When the URI reports no port, the fallback port is chosen by whether the scheme
                // is wss.
                int port = uri.Port > 0 ? uri.Port : (string.Equals(uri.Scheme, "wss", StringComparison.OrdinalIgnoreCase) ? 3000 : 3001);
                tcp = new TcpClient();
                var ar = tcp.BeginConnect(uri.Host, port, null, null);
                // Waits only for the TCP handshake. On timeout the pending connect is abandoned,
                // and finally closes the socket.
                if (!ar.AsyncWaitHandle.WaitOne(timeoutMs))
                {
                    error = "Cihaza ulaşılamadı (zaman aşımı)";
                    return false;
                }
                // EndConnect rethrows a refused or failed connection, and the catch turns that
                // into the error text.
                tcp.EndConnect(ar);
                return true;
            }
            catch (Exception ex)
            {
                error = ex.Message;
                return false;
            }
            finally
            {
                try { tcp?.Close(); } catch { }
            }
        }

        private void CloseInternal()
        {
            if (_ws == null) return;
            // Handlers are detached before disposal, so events from the old socket, such as its
            // close, cannot set _closed or _lastError for the next connection.
            try { _ws.OnMessage -= OnMessage; } catch { }
            try { _ws.OnError -= OnError; } catch { }
            try { _ws.OnClose -= OnClose; } catch { }
            try { ((IDisposable)_ws).Dispose(); } catch { }
            _ws = null;
        }

        public void Close()
        {
            CloseInternal();
            // Unlike CloseInternal alone, an explicit Close marks the link as closed.
            _closed = true;
        }

        public void Dispose()
        {
            CloseInternal();
            // The queue is disposed only here. After that, TryReceive returns false through its
            // catch.
            try { _incoming.Dispose(); } catch { }
        }
    }
}
