/*
 * Plays the register on a loopback TCP port for code that reads its host and port from a
 * LinuxClient file in the current directory. The constructor listens on a port the system picks
 * and writes that file into a fresh temp folder. It then makes that folder the process's current
 * directory and starts a background thread that serves one connection. Each send request is kept
 * in LastRequest and answered by Answer, or by Success when Answer is null; Dispose restores the
 * old directory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;

// The register as seen through the library's TCP bridge ("LinuxClient" file in the working
// directory, host and port on its two lines): a plain connected register on 127.0.0.1 that
// takes every request and answers it with success unless a test says otherwise.
public sealed class FakeRegister : IDisposable
{
    private readonly TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
    private readonly string oldDir = Environment.CurrentDirectory;
    private readonly string dir = Path.Combine(Path.GetTempPath(), "icore-" + Guid.NewGuid().ToString("N"));

    public Func<byte[], byte[]> Answer;
    public byte[] LastRequest;

    public FakeRegister()
    {
        listener.Start();
        Directory.CreateDirectory(dir);
        File.WriteAllLines(Path.Combine(dir, "LinuxClient"),
            new[] { "127.0.0.1", ((IPEndPoint)listener.LocalEndpoint).Port.ToString() });
        Environment.CurrentDirectory = dir;
        new Thread(Serve) { IsBackground = true }.Start();
    }

    /// <summary>Reply frame: message id, length, response code tag, further tags.</summary>
    public static byte[] Frame(int msgId, string respCode, params byte[][] tags)
    {
        var body = new List<byte> { 0xDF, 0x82, 0x0D, 2, (byte)respCode[0], (byte)respCode[1] };
        foreach (var t in tags) body.AddRange(t);
        // The header is a three-byte big-endian message id followed by a single length byte for
        // the body.
        var frame = new List<byte> { (byte)(msgId >> 16), (byte)(msgId >> 8), (byte)msgId, (byte)body.Count };
        frame.AddRange(body);
        return frame.ToArray();
    }

    public static byte[] Tlv(int tag, params byte[] data)
    {
        return new[] { (byte)(tag >> 16), (byte)(tag >> 8), (byte)tag, (byte)data.Length }.Concat(data).ToArray();
    }

    private static byte[] Success(byte[] request)
    {
        int reqId = (request[0] << 16) | (request[1] << 8) | request[2];
        // The reply id keeps the request's first and last id bytes and puts 0x8E in the middle, so
        // request 0xFF8A0C gets reply 0xFF8E0C.
        return Frame((reqId & 0xFF00FF) | 0x8E00, "00");
    }

    private void Serve()
    {
        try
        {
            using (var client = listener.AcceptTcpClient())
            {
                var s = client.GetStream();
                while (true)
                {
                    // A request is a two-byte big-endian length followed by that many bytes; when
                    // the client closes, Read throws EndOfStreamException, which ends the loop and
                    // is caught below.
                    byte[] head = Read(s, 2);
                    byte[] body = Read(s, head[0] * 256 + head[1]);
                    // status "00"; only a sent message gets data back (length, then the reply frame)
                    var reply = new List<byte> { 0, 2, (byte)'0', (byte)'0' };
                    if (body[0] == 2 || body[0] == 3) // send clear / encrypted
                    {
                        // For a send, bytes 4 and 5 hold the payload length and the payload starts
                        // at byte 6.
                        LastRequest = body.Skip(6).Take(body[4] * 256 + body[5]).ToArray();
                        byte[] data = (Answer ?? Success)(LastRequest);
                        reply.Add((byte)(data.Length >> 8));
                        reply.Add((byte)data.Length);
                        reply.AddRange(data);
                    }
                    // The first two bytes are rewritten with the length of everything after them.
                    reply[0] = (byte)((reply.Count - 2) >> 8);
                    reply[1] = (byte)(reply.Count - 2);
                    s.Write(reply.ToArray(), 0, reply.Count);
                }
            }
        }
        catch (Exception) { }
    }

    private static byte[] Read(Stream s, int n)
    {
        var b = new byte[n];
        for (int got = 0; got < n; )
        {
            int r = s.Read(b, got, n - got);
            if (r <= 0) throw new EndOfStreamException();
            got += r;
        }
        return b;
    }

    public void Dispose()
    {
        Environment.CurrentDirectory = oldDir;
        listener.Stop();
        try { Directory.Delete(dir, true); } catch (IOException) { }
    }
}
