// Stand-in for the maker's update server, where servis (appSettings IndirmeAdresi) and guncelleme (My.Settings
// GuncellemeAdresi) download from, both http://127.0.0.1/Erp12/: a small HTTP server on 127.0.0.1 that answers
// GET /Erp12/<path> with the file <path> of its folder (demo_bosalt.txt, INDEX481.txt, script.txt, guncel.rar), and 404
// when there is none.
// Usage: UpdateServer [--port 80] [FOLDER]   (FOLDER defaults to the Erp12 folder of the shipped files)
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace UpdateServer
{
    public sealed class FileServer : IDisposable
    {
        const string Prefix = "/Erp12/";
        readonly string folder;
        readonly TcpListener listener;

        public FileServer(string folder, int port = 80)
        {
            this.folder = Path.GetFullPath(folder);
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        void Accept()
        {
            while (true)
            {
                TcpClient c;
                try { c = listener.AcceptTcpClient(); } catch (Exception) { return; }
                new Thread(() => { try { Answer(c); } catch (Exception) { } finally { c.Close(); } }) { IsBackground = true }.Start();
            }
        }

        void Answer(TcpClient c)
        {
            var stream = c.GetStream();
            var reader = new StreamReader(stream, Encoding.ASCII);
            var request = (reader.ReadLine() ?? "").Split(' ');
            while (!string.IsNullOrEmpty(reader.ReadLine())) { }
            string file = null;
            if (request.Length == 3 && request[0] == "GET" && request[1].StartsWith(Prefix, StringComparison.Ordinal))
            {
                var name = Uri.UnescapeDataString(request[1].Substring(Prefix.Length).Split('?')[0]);
                var path = Path.GetFullPath(Path.Combine(folder, name));
                if (path.StartsWith(folder + Path.DirectorySeparatorChar, StringComparison.Ordinal) && File.Exists(path)) file = path;
            }
            var body = file != null ? File.ReadAllBytes(file) : Encoding.ASCII.GetBytes("Not Found");
            var head = Encoding.ASCII.GetBytes((file != null ? "HTTP/1.1 200 OK" : "HTTP/1.1 404 Not Found") +
                "\r\nContent-Type: application/octet-stream\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n\r\n");
            stream.Write(head, 0, head.Length);
            stream.Write(body, 0, body.Length);
        }

        public void Dispose() => listener.Stop();

        public static int Main(string[] args)
        {
            int port = 80;
            var folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Erp12");
            for (int i = 0; i < args.Length; i++)
                if (args[i] == "--port") port = int.Parse(args[++i]); else folder = args[i];
            using (new FileServer(folder, port))
            {
                Console.WriteLine("Update server stand-in on http://127.0.0.1:" + port + Prefix + ", files from " + Path.GetFullPath(folder));
                Thread.Sleep(Timeout.Infinite);
            }
            return 0;
        }
    }
}
