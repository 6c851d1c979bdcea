// Stand-in for Microsoft SQL Server: the TCP listener on 127.0.0.1 and the TDS conversation per connection
// (PRELOGIN, LOGIN7, SQL batch, RPC, transaction manager, bulk load, attention).
// Integrated security (SSPI: SPNEGO over NTLM) is accepted as a local server accepts the local Windows user: the stand-in
// answers the NTLM negotiation and takes the user from the client's last message, with no password to check.
// Usage: SqlServer [--settings file.json] [--port N] [--data DIR] [--init CATALOG=script.sql|folder ...]
// --init creates CATALOG and runs the script (GO-separated batches) into it, when the catalog does not exist yet;
// a folder's *.sql scripts run in name order.
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Text.Json;

namespace SqlServerStandIn;

public static class Program
{
    sealed class Settings { public int Port { get; set; } = 1433; public string DataFolder { get; set; } = "/tmp/sqlserver-standin"; public Dictionary<string, string> Logins { get; set; } = new() { ["sa"] = "Erp.12345" }; }

    static int spids = 50;

    public static int Main(string[] args)
    {
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        string A(string n) { int i = Array.IndexOf(args, n); return i >= 0 && i + 1 < args.Length ? args[i + 1] : null; }
        var file = A("--settings") ?? Path.Combine(AppContext.BaseDirectory, "settings.json");
        var s = File.Exists(file) ? JsonSerializer.Deserialize<Settings>(File.ReadAllText(file)) : new Settings();
        if (A("--port") is string p) s.Port = int.Parse(p);
        if (A("--data") is string d) s.DataFolder = d;
        var srv = new Server(Path.GetFullPath(s.DataFolder), s.Logins);
        for (int i = 0; i < args.Length - 1; i++)
        {
            if (args[i] != "--init") continue;
            var (db, script) = (args[i + 1].Split('=', 2)[0], args[i + 1].Split('=', 2)[1]);
            if (srv.DbId(db) != null) continue;
            srv.Create(db);
            var init = new Session(srv, 1);
            var files = Directory.Exists(script) ? Directory.GetFiles(script, "*.sql").OrderBy(f => f, StringComparer.Ordinal).ToArray() : new[] { script };
            string at = script;
            try { init.Use(db); foreach (var f in files) { at = f; init.RunBatch(File.ReadAllText(f), new Frame()); } init.Conn.Dispose(); }
            catch (Exception e) { init.Conn?.Dispose(); srv.Drop(db); Console.Error.WriteLine($"--init {db}: {at}: {e.Message}"); return 1; }
            Console.WriteLine($"Created {db} from {script}");
        }
        var l = new TcpListener(IPAddress.Loopback, s.Port); l.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{s.Port}, data in {srv.Dir}");
        // A Data Source that names this machine reaches it too, at whichever of the machine's own addresses the name stands for.
        IPAddress[] named; try { named = Dns.GetHostAddresses(Dns.GetHostName()); } catch (SocketException) { named = Array.Empty<IPAddress>(); }
        var own = named.Concat(System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().SelectMany(n => n.GetIPProperties().UnicastAddresses).Select(u => u.Address));
        foreach (var a in own.Where(a => a.AddressFamily == AddressFamily.InterNetwork && !a.Equals(IPAddress.Loopback)).Distinct())
        {
            var la = new TcpListener(a, s.Port); la.Start();
            new Thread(() => Serve(srv, la)) { IsBackground = true }.Start();
        }
        Serve(srv, l);
        return 0;
    }

    static void Serve(Server srv, TcpListener l)
    {
        while (true)
        {
            var c = l.AcceptTcpClient();
            new Thread(() => { try { new Connection(srv, c).Run(); } catch (Exception e) { Console.Error.WriteLine(e.Message); } finally { c.Close(); } }) { IsBackground = true }.Start();
        }
    }

    sealed class Connection
    {
        readonly Server srv; readonly NetworkStream ns; Session s; int packetSize = 4096; string last, sspiDb;
        public Connection(Server srv, TcpClient c) { this.srv = srv; c.NoDelay = true; ns = c.GetStream(); }

        bool ReadFull(byte[] b, int n) { int o = 0; while (o < n) { int k = ns.Read(b, o, n - o); if (k <= 0) return false; o += k; } return true; }

        (byte type, byte status, byte[] data)? Read()
        {
            var ms = new MemoryStream(); var h = new byte[8]; byte type = 0, status = 0; bool first = true;
            while (true)
            {
                if (!ReadFull(h, 8)) return null;
                int len = h[2] << 8 | h[3]; var b = new byte[len - 8]; if (!ReadFull(b, b.Length)) return null;
                if (first) { type = h[0]; status = h[1]; first = false; }
                ms.Write(b);
                if ((h[1] & 1) != 0) return (type, status, ms.ToArray());
            }
        }

        void Send(byte[] data)
        {
            int max = packetSize - 8, o = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - o); var h = new byte[8];
                h[0] = 4; h[1] = (byte)(o + n >= data.Length ? 1 : 0); h[2] = (byte)((n + 8) >> 8); h[3] = (byte)(n + 8); h[5] = (byte)(s?.Spid ?? 0); h[6] = id++;
                ns.Write(h); ns.Write(data, o, n); o += n;
            } while (o < data.Length);
        }

        public void Run()
        {
            while (Read() is var (type, status, data))
            {
                if (s != null && (status & 0x18) != 0) s.ResetConnection();
                switch (type)
                {
                    case 0x12: PreLogin(); break;
                    case 0x10: if (!Login(data)) return; break;
                    // The AUTHENTICATE message only supplies the user name; its NTLM response is
                    // never checked against the challenge, where SQL Server would validate it.
                    case 0x11: if (sspiDb == null || !LoginDone(sspiDb, NtlmUser(data))) return; break;
                    case 0x01: last = Encoding.Unicode.GetString(data, AllHeaders(data), data.Length - AllHeaders(data)); Request(f => s.RunBatch(last, f), false); break;
                    case 0x03: Request(f => Rpc(data), true); break;
                    case 0x0E: Request(f => Tm(data), false); break;
                    case 0x07: Request(f => BulkLoad(data), false); break;
                    // Run reads the next packet only after the current request has finished, so an
                    // attention never interrupts a running batch here; it only answers with a DONE
                    // carrying the attention flag, while SQL Server cancels the request still in
                    // progress.
                    case 0x06: s.Out.Clear(); s.Out.Done(0x20, 0); Flush(); break;
                }
            }
        }

        static int AllHeaders(byte[] d) { if (d.Length < 4) return 0; int l = BitConverter.ToInt32(d, 0); return l >= 4 && l <= d.Length && l < 1024 ? l : 0; }

        void Flush() { Send(s.Out.ToArray()); s.Out.Clear(); }

        void PreLogin()
        {
            var w = new TdsWriter(); var b = w.W;
            // option tokens: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
            byte[][] vals = { new byte[] { 16, 0, 0x10, 0x00, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { 0 } };
            int off = vals.Length * 5 + 1;
            for (int i = 0; i < vals.Length; i++) { b.Write((byte)i); b.Write((byte)(off >> 8)); b.Write((byte)off); b.Write((byte)0); b.Write((byte)vals[i].Length); off += vals[i].Length; }
            b.Write((byte)0xFF); foreach (var v in vals) b.Write(v);
            Send(w.ToArray());
        }

        bool Login(byte[] d)
        {
            var r = new TdsReader(d);
            string F(int at) { int o = BitConverter.ToUInt16(d, at), n = BitConverter.ToUInt16(d, at + 2); return Encoding.Unicode.GetString(d, o, n * 2); }
            packetSize = Math.Clamp(BitConverter.ToInt32(d, 8), 512, 32767);
            string user = F(40), app = F(48), db = F(68);
            int po = BitConverter.ToUInt16(d, 44), pn = BitConverter.ToUInt16(d, 46);
            var pw = new byte[pn * 2]; for (int i = 0; i < pw.Length; i++) { byte x = (byte)(d[po + i] ^ 0xA5); pw[i] = (byte)((x << 4) | (x >> 4)); }
            var password = Encoding.Unicode.GetString(pw);
            s = new Session(srv, Interlocked.Increment(ref spids)) { User = user, App = app };
            var w = s.Out;
            int so = BitConverter.ToUInt16(d, 78), sn = BitConverter.ToUInt16(d, 80);
            if ((d[25] & 0x80) != 0 && sn > 0)
            {
                // SSPI: answer the client's NTLM NEGOTIATE with a CHALLENGE (in SPNEGO when the client wrapped it so); the login ends at its AUTHENTICATE.
                sspiDb = db; var tok = d.AsSpan(so, sn).ToArray(); int at = Ntlm(tok);
                if (at < 0) { w.Error(18452, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.", 14, "", 1); w.Done(0x02, 0); Flush(); return false; }
                var ch = Challenge(BitConverter.ToUInt32(tok, at + 12));
                if (at > 0) ch = Der(0xA1, Der(0x30, Der(0xA0, new byte[] { 0x0A, 1, 1 }), Der(0xA1, NtlmOid), Der(0xA2, Der(0x04, ch))));
                w.W.Write((byte)0xED); w.W.Write((ushort)ch.Length); w.W.Write(ch); Flush(); return true;
            }
            // The password is checked only against the Logins map from the settings, not against
            // logins created with CREATE LOGIN as in SQL Server.
            if (!srv.Logins.TryGetValue(user, out var want) || want != password)
            {
                w.Error(18456, $"Login failed for user '{user}'.", 14, "", 1); w.Done(0x02, 0); Flush(); return false;
            }
            return LoginDone(db, user);
        }

        bool LoginDone(string db, string user)
        {
            var w = s.Out; s.User = user; sspiDb = null;
            if (db == "") db = "master";
            try { s.Use(db); }
            catch (TsqlError) { w.Error(4060, $"Cannot open database \"{db}\" requested by the login. The login failed.", 11, "", 1); w.Done(0x02, 0); Flush(); return false; }
            w.Clear();
            w.EnvChange(1, s.Db, "master");
            w.EnvChangeBytes(7, TdsWriter.Collation, new byte[0]);
            w.EnvChange(2, "us_english", "");
            w.LoginAck();
            w.EnvChange(4, packetSize.ToString(), "4096");
            w.Done(0, 0);
            Flush(); return true;
        }

        static readonly byte[] NtlmOid = { 0x06, 0x0A, 0x2B, 0x06, 0x01, 0x04, 0x01, 0x82, 0x37, 0x02, 0x02, 0x0A };
        static int Ntlm(byte[] t) => t.AsSpan().IndexOf("NTLMSSP\0"u8);
        static byte[] Der(byte tag, params byte[][] parts)
        {
            var body = parts.SelectMany(x => x).ToArray(); var m = new MemoryStream(); m.WriteByte(tag);
            if (body.Length < 0x80) m.WriteByte((byte)body.Length); else { m.WriteByte(0x82); m.WriteByte((byte)(body.Length >> 8)); m.WriteByte((byte)body.Length); }
            m.Write(body); return m.ToArray();
        }

        /// <summary>NTLM CHALLENGE: the client's flags (Unicode, no OEM/LM key) with target info; a random challenge, nothing is verified later.</summary>
        static byte[] Challenge(uint flags)
        {
            flags = (flags & ~0x82u) | 0x00810001;
            byte[] Av(ushort id, byte[] v) => BitConverter.GetBytes(id).Concat(BitConverter.GetBytes((ushort)v.Length)).Concat(v).ToArray();
            var dom = Encoding.Unicode.GetBytes("WORKGROUP"); var host = Encoding.Unicode.GetBytes(Environment.MachineName.ToUpperInvariant());
            var info = Av(2, dom).Concat(Av(1, host)).Concat(Av(4, dom)).Concat(Av(3, host)).Concat(Av(7, BitConverter.GetBytes(DateTime.UtcNow.ToFileTimeUtc()))).Concat(Av(0, new byte[0])).ToArray();
            var m = new MemoryStream(); var b = new BinaryWriter(m);
            b.Write("NTLMSSP\0"u8); b.Write(2); b.Write((ushort)dom.Length); b.Write((ushort)dom.Length); b.Write(56); b.Write(flags);
            b.Write(RandomNumberGenerator.GetBytes(8)); b.Write(0L); b.Write((ushort)info.Length); b.Write((ushort)info.Length); b.Write(56 + dom.Length);
            b.Write(new byte[] { 10, 0, 0x63, 0x45, 0, 0, 0, 15 }); b.Write(dom); b.Write(info); return m.ToArray();
        }

        /// <summary>DOMAIN\user of the client's NTLM AUTHENTICATE message.</summary>
        static string NtlmUser(byte[] t)
        {
            int at = Ntlm(t); if (at < 0) return "";
            string F(int o) => Encoding.Unicode.GetString(t, at + BitConverter.ToInt32(t, at + o + 4), BitConverter.ToUInt16(t, at + o));
            return F(28) + "\\" + F(36);
        }

        void Request(Action<Frame> run, bool rpc)
        {
            var f = new Frame { InProc = rpc };
            s.Out.Clear();
            try { run(f); if (!rpc) s.Out.Done(0, 0); s.DropFunctionTables(); }
            catch (Exception e)
            {
                s.DropFunctionTables();
                var te = e as TsqlError ?? new TsqlError(e is ReturnSignal ? 0 : 50000, e is ReturnSignal ? null : e.Message);
                if (te.Message != null && te.Number != 0) { Console.Error.WriteLine($"error {te.Number}: {te.Message} | in: {last}"); s.Out.Error(te.Number, te.Message, te.Class, "", 1); s.LastError = te.Number; }
                s.Out.Done((ushort)(te.Number != 0 ? 0x02 : 0), 0, rpc ? (byte)0xFE : (byte)0xFD);
            }
            Flush();
        }

        void Rpc(byte[] d)
        {
            var r = new TdsReader(d); r.SkipAllHeaders();
            int nl = r.U16(); string name;
            // Only the well-known procedure id 10 is accepted and any other id raises 2812,
            // whereas SQL Server also takes the other ids, such as sp_prepare (11), sp_execute
            // (12) and sp_prepexec (13).
            if (nl == 0xFFFF) { int id = r.U16(); name = id == 10 ? "sp_executesql" : throw new TsqlError(2812, $"Could not find stored procedure id {id}."); }
            else name = r.Str(nl);
            r.U16();
            var args = new List<Arg>();
            while (!r.Eof && r.B[r.P] != 0x80 && r.B[r.P] != 0xFF && r.B[r.P] != 0xFE)
            {
                var pn = r.BVarChar(); var st = r.U8(); var (t, v) = r.TypedValue();
                args.Add(new Arg { Name = pn == "" ? null : pn, Output = (st & 1) != 0, Default = (st & 2) != 0, Value = Values.ToDb(v), Type = t });
            }
            last = name == "sp_executesql" && args.Count > 0 ? args[0].Value?.ToString() : name;
            int ret; Dictionary<string, object> outs;
            try { ret = s.CallProc(name.Split('.').Last().Trim('[', ']'), args, out outs, name.Contains('.') && name.Split('.').Length == 3 ? name.Split('.')[0].Trim('[', ']') : null); }
            catch (ReturnSignal) { ret = 0; outs = new(); }
            s.Out.ReturnStatus(ret);
            int ord = 0;
            foreach (var a in args)
            {
                ord++;
                if (!a.Output || a.Name == null) continue;
                outs.TryGetValue(a.Name.TrimEnd(), out var v);
                var t = a.Type; if (t.Kind == K.NVarChar && t.Len > 0 && t.Len < 4000 && v is string sv && sv.Length > t.Len) t = new SqlT(K.NVarChar, 4000);
                var w = s.Out; w.W.Write((byte)0xAC); w.W.Write((ushort)(ord - 1)); w.BVarChar(a.Name); w.W.Write((byte)1); w.W.Write(0); w.W.Write((ushort)0x09);
                w.TypeInfo(t); w.Value(t, v);
            }
            s.Out.Done(0, 0, 0xFE);
        }

        void Tm(byte[] d)
        {
            var r = new TdsReader(d); r.SkipAllHeaders();
            switch (r.U16())
            {
                case 5: s.Begin(); break;
                case 7: if (s.TranCount > 0) { s.TranCount = 1; s.Commit(); } break;
                case 8: if (s.TranCount > 0) s.Rollback(); break;
            }
        }

        /// <summary>SqlBulkCopy: "insert bulk" was sent as a batch before; this message holds COLMETADATA, ROWs and DONE.</summary>
        void BulkLoad(byte[] d) => s.BulkLoad(new TdsReader(d));
    }
}
