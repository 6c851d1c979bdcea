// A small HTTP(S) listener on 127.0.0.1 for the driver tests: it reads one request per connection
// and answers with the JSON that the test's handler returns for (method, path, body).
using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;

namespace CashRegister.Tests
{
    /// <summary>
    /// Each accepted connection is served on its own background thread: one request is read,
    /// answered, and the connection is closed.
    /// </summary>
    internal sealed class LocalServer : IDisposable
    {
        /// <summary>
        /// Port 0 lets the system choose a free port, which Port reads back once the listener has
        /// started.
        /// </summary>
        private readonly TcpListener _listener = new TcpListener(IPAddress.Loopback, 0);
        private readonly Func<string, string, string, string> _handler;
        /// <summary>
        /// Set only for HTTPS, loaded from localhost.pfx in the test output folder.
        /// </summary>
        private readonly X509Certificate2 _certificate;
        /// <summary>
        /// Each entry is "METHOD path body", logged before the handler runs; the queue is
        /// concurrent because connections are served on separate threads.
        /// </summary>
        public readonly ConcurrentQueue<string> Requests = new ConcurrentQueue<string>();

        public LocalServer(Func<string, string, string, string> handler, bool https = false)
        {
            _handler = handler;
            if (https)
                _certificate = new X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "localhost.pfx"), "test");
            _listener.Start();
            new Thread(Loop) { IsBackground = true }.Start();
        }

        public int Port => ((IPEndPoint)_listener.LocalEndpoint).Port;

        private void Loop()
        {
            while (true)
            {
                TcpClient client;
                // Dispose stops the listener, which makes AcceptTcpClient throw and ends this
                // loop.
                try { client = _listener.AcceptTcpClient(); }
                catch { return; }
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        private void Serve(TcpClient client)
        {
            using (client)
            {
                Stream stream = client.GetStream();
                if (_certificate != null)
                {
                    var ssl = new SslStream(stream);
                    // TLS 1.2 only, with no client certificate and no revocation check.
                    ssl.AuthenticateAsServer(_certificate, false, SslProtocols.Tls12, false);
                    stream = ssl;
                }
                var head = new StringBuilder();
                // The head is read one byte at a time up to the blank line, so no body bytes are
                // consumed; each byte becomes one char, which suits an ASCII header. A connection
                // that closes first gets no answer.
                while (!head.ToString().EndsWith("\r\n\r\n"))
                {
                    int b = stream.ReadByte();
                    if (b < 0) return;
                    head.Append((char)b);
                }
                var lines = head.ToString().Split(new[] { "\r\n" }, StringSplitOptions.None);
                var first = lines[0].Split(' ');
                int length = 0;
                foreach (var line in lines)
                    if (line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase))
                        length = int.Parse(line.Substring(15).Trim());
                var body = new byte[length];
                // Read may return fewer bytes than asked, so it loops until the whole body is in.
                for (int read = 0; read < length;) read += stream.Read(body, read, length - read);
                string text = Encoding.UTF8.GetString(body);
                Requests.Enqueue(first[0] + " " + first[1] + " " + text);
                var answer = Encoding.UTF8.GetBytes(_handler(first[0], first[1], text) ?? "");
                // Always 200 with the handler's text (null is sent as empty), and Connection:
                // close because only one request is read per connection.
                var header = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK\r\nContent-Type: application/json\r\nContent-Length: " + answer.Length + "\r\nConnection: close\r\n\r\n");
                stream.Write(header, 0, header.Length);
                stream.Write(answer, 0, answer.Length);
                stream.Flush();
            }
        }

        public void Dispose() { _listener.Stop(); }
    }
}
