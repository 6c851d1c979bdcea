/*
 * Wraps a native pairing and messaging library and an alternative TCP bridge, choosing between
 * them by whether a file named LinuxClient exists in the working directory. A caller pairs once
 * with PairWithCr, which on the native path records the device address and fiscal id in the static
 * lastPairInfo and an XML file. Later sends rebuild their connection settings from that record
 * through GetCommParam and GetLastPair. In bridge mode each command is framed as a two-byte
 * big-endian payload length, a command byte and its fields, and goes over one lazily opened
 * NetworkStream kept in nwStreamLinux until StopLinuxBridge closes it. Most failures come back as
 * integer codes rather than exceptions; a failed bridge write rethrows its IOException.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Xml.Serialization;

namespace IntegrationCore
{
    class DllOperations
    {
        #region Imports

        /// <summary>
        /// Pack=1 with a 16-character inline ip gives a 25-byte layout (16 + 4 + 1 + 4), passed by
        /// reference to the native calls. commType is 1 when an ip is given and 2 (COM, per the
        /// pairing comment) when it is empty, and this class uses 255 to mark that no pairing is
        /// known.
        /// </summary>
        [StructLayout(LayoutKind.Sequential,Pack=1)]
        public struct COMPARAM
        {
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 16)]
            public string ip;
            [MarshalAs(UnmanagedType.I4)]
            public int port;
            [MarshalAs(UnmanagedType.I1)]
            public byte commType;
            [MarshalAs(UnmanagedType.I4)]
            public int timeout;
        }

        /// <summary>
        /// The command byte sits at offset 2 of each bridge frame, right after the length prefix;
        /// SendRecvOverLinuxBridge reads it back there to decide the sign of error codes.
        /// </summary>
        private enum TestTcpCmd
        {
            TCP_CMD_SET_TERMINAL = 0,
            TCP_CMD_PAIR_DEVICE = 1,
            TCP_CMD_SEND_CLEAR = 2,
            TCP_CMD_SEND_ENCYPTED = 3,
            TCP_CMD_SEND_BULK = 4,
            TCP_CMD_STOP = 5
        }

        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "SetTerminalInfo")]
        public static extern int SetTerminalInfo(string serialNumber, string strEcrVendorName, string model);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Server_PairDevice", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Server_PairDevice(byte[] szSerialNo , ref COMPARAM comParam);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Client_PairDevice", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Client_PairDevice(byte[] szSerialNo, ref COMPARAM comParam);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Server_Receive", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Server_Receive(string szSerialNo, ref COMPARAM comParam, byte[] rcvBuf , short[] rcvLen , byte bEnc);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Server_Send", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Server_Send(string szSerialNo, ref COMPARAM comParam, byte[] sendBuf, int sendLen, byte bEnc);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Client_TransmitMsgClear", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Client_TransmitMsgClear(string szSerialNo, ref COMPARAM comParam, byte[] sendBuf, int sendLen, byte[] recvBuf, short[] rcvLen);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Client_TransmitMsg", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Client_TransmitMsg(string szSerialNo, ref COMPARAM comParam, byte[] sendBuf, int sendLen, byte[] recvBuf, short[] rcvLen);
        /// <summary>
        /// The library returns its own reply buffer through recvBuf and the length in rcvLen[0];
        /// the pointer must go back to DLL_FreeMem.
        /// </summary>
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Client_SendData", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public unsafe static extern int Client_SendData(string szSerialNo, ref COMPARAM comParam, byte[] sendBuf, int sendLen, byte** recvBuf, int[] rcvLen, byte bEnc);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "Disconnect", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int Disconnect(int iCommType);
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "GetErrorCode", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int GetErrorCode();
        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "DLL_FreeMem", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static unsafe extern int DLL_FreeMem (byte * bBlock);

        [DllImport("extra/GMP3_DLL.dll", EntryPoint = "GetDllVersion", CallingConvention = CallingConvention.StdCall, CharSet = CharSet.Ansi)]
        public static extern int GetDllVersion(StringBuilder version);
        #endregion

        /// <summary>
        /// Set by InitOkcSerial; GetLastPair builds the pair file name from it and drops the cached
        /// pairing when it no longer matches.
        /// </summary>
        private string okcSerial = "";
        private const string dllPath = "extra/GMP3_DLL.dll";
        private const int DEFAULT_TIMEOUT = 30;
        private const int LONG_TIMEOUT = 2000;
        private const string pairPath = "_pair.xml";
        private const string BULK_REQ_PATH = "D://crvera/bulk/ext_request";
        private const string BULK_RSP_PATH = "D://crvera/bulk/cr_response";
        /// <summary>
        /// Opened on first use by SendRecvOverLinuxBridge and reset to null when a write fails or
        /// StopLinuxBridge runs, so the next bridge call reconnects.
        /// </summary>
        private NetworkStream nwStreamLinux;
        // static fields
        private static DllOperations thisInstance = null;
        // singleton ctor + logger
        static PairData lastPairInfo = null;
        static string logPath="log.txt";
        /// <summary>
        /// Creates the single instance on the first call and returns that same instance afterwards;
        /// lastPairInfo is static, so the pairing is shared regardless.
        /// </summary>
        internal static DllOperations Instance()
        {
            if (thisInstance == null)
            {
                thisInstance = new DllOperations();
            }
            return thisInstance;
        }

        internal string GetGmp3DllVersion()
        {
            // The capacity of 10 is the buffer size the native call can fill with the version
            // text.
            StringBuilder version = new StringBuilder(10);
            GetDllVersion(version);
            return version.ToString();
        }

        internal void InitTerminalInfo(string vendorSerial, string vendorName, string vendorModel)
        {
            // The presence of LinuxClient switches terminal setup, pairing, sending and closing to
            // the TCP bridge; its first two lines hold the bridge host and port.
            if (File.Exists("LinuxClient"))
            {
                SetTerminalInfoOverLinux(vendorSerial, vendorName, vendorModel);
            }
            else
            {
                SetTerminalInfo(vendorSerial, vendorName, vendorModel);
            }
        }

        internal void InitOkcSerial(string okcSerial)
        {
            this.okcSerial = okcSerial;
        }

        internal PairData GetLastPair()
        {
            // A cached pairing for another device is dropped. FiscalId is compared with spaces
            // removed because PairWithCr names the file that way, so a cached "AB 123" matches the
            // serial "AB123".
            if ( (lastPairInfo != null) && (this.okcSerial != lastPairInfo.FiscalId.Replace(" ", "")) )
            {
                lastPairInfo = null;
            }

            if (lastPairInfo == null)
            {
                StreamReader reader = null;
                // A missing or unreadable file leaves lastPairInfo null, which GetCommParam turns
                // into commType 255 and the send methods into -1.
                try
                {
                    reader = new StreamReader(okcSerial+pairPath);
                    XmlSerializer ser = new XmlSerializer(typeof(PairData));
                    lastPairInfo = (PairData)ser.Deserialize(reader);
                }
                catch { }
                finally { if (reader != null) { reader.Close(); } }
            }
            return lastPairInfo;
        }

        /// <summary>
        /// Pairs with a device at ip:port, or over COM when ip is empty, and on native success
        /// keeps the pairing in memory and on disk for later sends.
        /// </summary>
        internal PairResult PairWithCr(string ip, int port, string fiscalId)
        {
            PairResult pairRes = new PairResult();
            COMPARAM cmpParam = new COMPARAM();
            cmpParam.commType = 1;
            cmpParam.ip = ip;
            cmpParam.port = port;
            cmpParam.timeout = DEFAULT_TIMEOUT;

            // The 13-byte buffer holds at most 12 characters of fiscalId plus a trailing zero byte
            // for the native call. For example, a 10-character id fills bytes 0 to 9 and leaves
            // bytes 10 to 12 zero; each char is cast straight to a byte.
            byte[] devSerial = new byte[13];
            int maxLen=12; 
            if (ip.Length == 0)
            {
                cmpParam.commType = 2; // pair only via COM
            }
            if (fiscalId.Length < maxLen)
            {
                maxLen = fiscalId.Length;
            }
            for (int i = 0; i < maxLen; i++)
            {
                devSerial[i] = (byte)fiscalId[i];
            }

            // Bridge pairing returns its result without updating lastPairInfo or writing the pair
            // file.
            if (File.Exists("LinuxClient"))
            {
                pairRes = PairOverLinux(devSerial, cmpParam);
            }
            else
            {
                pairRes.ErrorCode = DllOperations.Client_PairDevice(devSerial, ref cmpParam);
                if (pairRes.ErrorCode != 0)
                {
                    // A nonzero return only signals failure; the detailed code comes from
                    // GetErrorCode.
                    pairRes.ErrorCode = GetErrorCode();
                }
                else
                {
                    // The whole 13-byte buffer is decoded, so pairRes.FiscalId keeps the trailing
                    // zero characters; only the copy in lastPairInfo is trimmed below.
                    pairRes.FiscalId = System.Text.Encoding.ASCII.GetString(devSerial);
                    lastPairInfo = new PairData();
                    lastPairInfo.DeviceIp = ip;
                    lastPairInfo.Port = port;
                    lastPairInfo.FiscalId = pairRes.FiscalId;
                    StreamWriter writer = null;
                    try
                    {
                        lastPairInfo.FiscalId = lastPairInfo.FiscalId.TrimEnd(new char[] { '\0' });
                        // The file name is the trimmed id without spaces plus "_pair.xml", the
                        // same name GetLastPair rebuilds from okcSerial. Write errors are ignored,
                        // so the pairing still holds in memory.
                        string fileName = lastPairInfo.FiscalId.Replace(" ", "") + pairPath;
                        writer = new StreamWriter(fileName);
                        XmlSerializer ser = new XmlSerializer(typeof(PairData));
                        ser.Serialize(writer,lastPairInfo);
                    }
                    catch { }
                    finally { if (writer != null) { writer.Close(); } }
                }
            }
            return pairRes;
        }

        private COMPARAM GetCommParam()
        {
            COMPARAM comParam = new COMPARAM();
            // GetLastPair also fills lastPairInfo, which callers of this method then read for
            // FiscalId, so this call must come first.
            if (GetLastPair() == null)
            {
                // TrySendReceive and SendBulkData return -1 on this marker without calling the
                // library.
                comParam.commType = 255;
            } 
            else
            {
                comParam.commType = 1;
                comParam.ip = lastPairInfo.DeviceIp;
                if (comParam.ip.Length == 0)
                {
                    comParam.commType = 2;
                }
                comParam.port = lastPairInfo.Port;
                comParam.timeout= DEFAULT_TIMEOUT;
            }
            return comParam;
        }

        /// <summary>
        /// Returns the received length on success or a negative error code. The bridge path treats
        /// timeout as seconds, multiplying it by 1000.
        /// </summary>
        internal int TrySendReceive(byte[] sendData, byte[] recvData, bool encrypted , int timeout)
        {
            // Bridge mode keeps the same convention: a byte count on success, a negated device
            // error, -1 on timeout, -2 if the bridge can't be reached.
            if (File.Exists("LinuxClient"))
            {
                return TransmitOverLinux(sendData, recvData, encrypted,timeout);
            }
            int iRet = 0;
            // Only rcvLen[0] is read; the native call writes the received length there.
            short[] rcvLen = new short[5];
            COMPARAM comParam = GetCommParam();
            comParam.timeout= timeout;
            if (255 == comParam.commType)
            {
                return -1;
            }
            if (encrypted)
            {
                iRet = DllOperations.Client_TransmitMsg(lastPairInfo.FiscalId, ref comParam, sendData, sendData.Length, recvData, rcvLen);
            }
            else
            {
                iRet = DllOperations.Client_TransmitMsgClear(lastPairInfo.FiscalId, ref comParam, sendData, sendData.Length, recvData, rcvLen);
            }
            if (iRet != 0)
            {
                iRet = DllOperations.GetErrorCode();
                // Positive library codes are negated so callers can tell them from a received
                // length; for example, code 5 becomes -5.
                if (iRet > 0)
                {
                    iRet = iRet * (-1);
                }
            }
            if (iRet == 0)
            {
                // Success returns the byte count, so an empty reply also yields 0.
                iRet = rcvLen[0];
            }
            return iRet;
        }
        
        /// <summary>
        /// Same as TrySendReceive with DEFAULT_TIMEOUT (30).
        /// </summary>
        internal int SendRecv(byte[] sendData, byte[] recvData, bool encrypted)
        {
            return TrySendReceive(sendData, recvData, encrypted, DEFAULT_TIMEOUT);
        }
            
        /// <summary>
        /// Errors in either path, including a bridge IOException, are swallowed.
        /// </summary>
        internal void CloseConnection()
        {
            try
            {
                if (File.Exists("LinuxClient"))
                {
                    StopLinuxBridge();
                }
                else
                {
                    Disconnect(GetCommParam().commType);
                }
            }
            catch { }
        }
        /// <summary>
        /// Appends one line stamped day.month.year hours:minutes to log.txt in the working
        /// directory, creating the file if it is missing.
        /// </summary>
        public static void Log(string strLog)
        {
            string log = string.Format("{0:dd.MM.yyyy HH:mm} {1}\n", DateTime.Now, strLog);
            System.IO.File.AppendAllText(logPath, log);
        }
        
        /// <summary>
        /// Returns a managed copy of the reply, or null when nothing came back, no pairing exists
        /// (errorCode -1) or an exception occurs. It calls the native library directly in both
        /// modes.
        /// </summary>
        internal unsafe byte[] SendBulkData(byte[] sendData, out int errorCode ,bool encrypted)
        {
            COMPARAM comParam = GetCommParam();
            byte* recvData = null;
            byte[] res = null;
            int[] recvDataLen = new int[3];
            errorCode = 0;
            try
            {
                if (255 == comParam.commType)
                {
                    errorCode = -1;
                    return null;
                }
                comParam.timeout= LONG_TIMEOUT;
                // The encrypted flag is passed as the byte 1 or 0, and recvData receives a pointer
                // to memory owned by the library.
                errorCode = DllOperations.Client_SendData(lastPairInfo.FiscalId, ref comParam, sendData, sendData.Length, &recvData, recvDataLen, (byte)(encrypted?1:0));
                
                // The received bytes are copied out of library memory, which is then released
                // with DLL_FreeMem.
                if (recvDataLen[0] != 0)
                {
                    int len = recvDataLen[0];
                    res = new byte[len];
                    for (int i = 0; i < len; i++)
                    {
                        res[i] = recvData[i];
                    }
                }
                if (recvData != null)
                {
                    DllOperations.DLL_FreeMem(recvData);
                }
                if (errorCode != 0)
                {
                    // As in TrySendReceive, a nonzero return is replaced by GetErrorCode, though
                    // here the code is not negated.
                    errorCode = DllOperations.GetErrorCode();
                }
            }
            catch { }
            return res;
        }

        /// <summary>
        /// The frame holds the length prefix, command 1, and 12 serial bytes with the zero
        /// terminator removed. Then come the ip length and ip bytes, the port and a fixed 6000 ms
        /// timeout as big-endian pairs, and commType. For example, an 8-character ip gives a
        /// payload of 1+12+1+8+2+2+1 = 27, so the prefix is 0x00 0x1B, and port 4444 is sent as 17,
        /// 92.
        /// </summary>
        private PairResult PairOverLinux(byte[] devSerial, COMPARAM cmpParam)
        {
            var pairRes = new PairResult();
            byte[] recvData = new byte[64];
            List<byte> sendData = new List<byte>();
            sendData.Add((byte)TestTcpCmd.TCP_CMD_PAIR_DEVICE);
            sendData.AddRange(devSerial);sendData.RemoveAt(sendData.Count-1);
            sendData.Add((byte)cmpParam.ip.Length);
            sendData.AddRange(UtilGMP.DefaultEncoding.GetBytes(cmpParam.ip));
            sendData.Add((byte)(cmpParam.port/256));
            sendData.Add((byte)(cmpParam.port%256));
            int tmout = 6000;
            sendData.Add((byte)(tmout/256));
            sendData.Add((byte)(tmout%256));
            sendData.Add(cmpParam.commType);
            int len = sendData.Count;
            sendData.Insert(0, (byte)(len/256));
            sendData.Insert(1, (byte)(len%256));
            // The bridge waits up to 20000 ms for the pairing reply. Only a result of 0 sets
            // FiscalId, decoded from devSerial with its zero padding.
            pairRes.ErrorCode = SendRecvOverLinuxBridge(sendData.ToArray(), recvData, 20000);
            if (pairRes.ErrorCode == 0)
            {
                pairRes.FiscalId = UtilGMP.DefaultEncoding.GetString(devSerial);
            }
            return pairRes;
        }

        /// <summary>
        /// Each field is right-padded with spaces to 20, 20 and 16 characters, and longer values
        /// are not cut. They go in the order name, model, serial, which differs from the parameter
        /// order. With one byte per character the payload is 1 + 56 = 57 bytes, so the prefix is
        /// 0x00 0x39.
        /// </summary>
        private int SetTerminalInfoOverLinux(string vendorSerial, string vendorName, string vendorModel)
        {
            byte[] recvData = new byte[64];
            List<byte> sendData = new List<byte>();
            sendData.Add((byte)TestTcpCmd.TCP_CMD_SET_TERMINAL);
            vendorName = vendorName.PadRight(20, ' ');
            vendorModel = vendorModel.PadRight(20, ' ');
            vendorSerial = vendorSerial.PadRight(16, ' ');
            sendData.AddRange(UtilGMP.DefaultEncoding.GetBytes(vendorName));
            sendData.AddRange(UtilGMP.DefaultEncoding.GetBytes(vendorModel));
            sendData.AddRange(UtilGMP.DefaultEncoding.GetBytes(vendorSerial));
            int len = sendData.Count;
            sendData.Insert(0, (byte)(len / 256));
            sendData.Insert(1, (byte)(len % 256));
            return SendRecvOverLinuxBridge(sendData.ToArray(), recvData, 1000);
        }

        /// <summary>
        /// The frame holds the prefix, command 2 (clear) or 3 (encrypted), the timeout in ms,
        /// commType from the last pairing (255 if none), the data length and the data, with counts
        /// big-endian. For example, timeout 30 becomes 30000 ms, sent as 117, 48, and 10 data bytes
        /// give a payload of 1+2+1+2+10 = 16.
        /// </summary>
        private int TransmitOverLinux(byte[] sendData, byte[] recvData, bool encrypted , int timeout)
        {
            List<byte> sendBulk = new List<byte>();
            COMPARAM cmpParam = GetCommParam();
            if (encrypted)
            {
                sendBulk.Add((byte)TestTcpCmd.TCP_CMD_SEND_ENCYPTED);
            }
            else
            {
                sendBulk.Add((byte)TestTcpCmd.TCP_CMD_SEND_CLEAR);
            }
            int timeMs = timeout * 1000;
            sendBulk.Add((byte)(timeMs / 256));
            sendBulk.Add((byte)(timeMs % 256));
            sendBulk.Add(cmpParam.commType);
            sendBulk.Add((byte)(sendData.Length / 256));
            sendBulk.Add((byte)(sendData.Length % 256));
            sendBulk.AddRange(sendData);
            int len = sendBulk.Count;
            sendBulk.Insert(0, (byte)(len / 256));
            sendBulk.Insert(1, (byte)(len % 256));
            return SendRecvOverLinuxBridge(sendBulk.ToArray(), recvData, timeMs);
        }
        /// <summary>
        /// Writes one frame and polls the stream every 100 ms until a reply arrives or timeoutMs
        /// passes. A reply holds two length bytes and two ASCII digits as error code ("00" is
        /// success), then on success a two-byte data length and the data. Returns the data bytes
        /// copied, the error code, -1 on timeout or -2 when the bridge can't be reached.
        /// </summary>
        private int SendRecvOverLinuxBridge(byte[] sendData,byte[] recvData, int timeoutMs)
        {
            int result = 0;
            if (nwStreamLinux == null)
            {
                try
                {
                    // The first line is the host and the second the port; a missing line or a bad
                    // number ends in -2, like a refused connection.
                    string[] linuxClient = File.ReadAllLines("LinuxClient");
                    var client = new TcpClient(linuxClient[0], Convert.ToInt32(linuxClient[1]));
                    nwStreamLinux = client.GetStream();
                    // A freshly opened connection waits 60000 ms, whatever timeout the caller
                    // passed.
                    timeoutMs = 60000;
                }
                catch { result = -2; }
                if (result < 0)
                {
                    return result;
                }
            }
            try
            {
                nwStreamLinux.Write(sendData, 0, sendData.Length);
            }
            catch (IOException)
            {
                // The broken stream is dropped so the next call reconnects; the exception still
                // reaches the caller.
                nwStreamLinux.Close();
                nwStreamLinux = null;
                throw;
            }
            int responseLen = 0;
            int loopCnt = 0;
            // The loop checks loopCnt <= timeoutMs after adding 100, so a 1000 ms timeout allows
            // 11 sleeps, about 1.1 s.
            do
			{
                Thread.Sleep(100);
                loopCnt += 100;
                if (nwStreamLinux.DataAvailable)
                {
                    // The two length bytes are read only once; if the error digits haven't arrived
                    // yet, a later pass picks them up.
                    if (responseLen == 0)
                    {
                        responseLen = nwStreamLinux.ReadByte();
                        responseLen = responseLen*256+nwStreamLinux.ReadByte();
                    }
                    if (nwStreamLinux.DataAvailable)
                    {
                        // Two ASCII digits form the code; for example, "07" gives ('0'-'0')*10 +
                        // ('7'-'0') = 7.
                        int errorCode = nwStreamLinux.ReadByte()-'0';
                        errorCode = (errorCode * 10) + nwStreamLinux.ReadByte()-'0';
                        if (errorCode == 0)
                        {
                            int len=0;
                            // The data length is read when the reply length covers it (4 or more
                            // bytes: two digits plus two length bytes) or more bytes are waiting;
                            // otherwise success returns 0.
                            if (responseLen >= 4 || nwStreamLinux.DataAvailable)
                            {
                                len = nwStreamLinux.ReadByte();
                                len = len * 256 + nwStreamLinux.ReadByte();
                                // ReadByte returns -1 at end of stream, which can make len
                                // negative; that case is treated as no data.
                                if (len < 0)
                                {
                                    len = 0;
                                }
                                // The reply is clamped to the caller's buffer; any extra bytes
                                // are read and discarded.
                                int extra = 0;
                                if (len > recvData.Length)
                                {
                                    extra = len - recvData.Length;
                                    len = recvData.Length;
                                }
                                // A single Read may return fewer than len bytes, so reading
                                // repeats until len bytes arrive.
                                int got = 0;
                                while (got < len)
                                {
                                    int n = nwStreamLinux.Read(recvData, got, len - got);
                                    if (n <= 0)
                                    {
                                        break;
                                    }
                                    got += n;
                                }
                                len = got;
                                for (; extra > 0; extra--)
                                {
                                    nwStreamLinux.ReadByte();
                                }
                            }
                            result = len;
                        }
                        else
                        {
                            // For the clear and encrypted send commands the error is negated,
                            // matching TrySendReceive; pairing, terminal and stop commands return
                            // it positive.
                            result = (sendData[2] == (byte)TestTcpCmd.TCP_CMD_SEND_CLEAR || sendData[2] == (byte)TestTcpCmd.TCP_CMD_SEND_ENCYPTED) ? -errorCode : errorCode;
                        }
                        return result;
                    }
                }
            } while (loopCnt <= timeoutMs);
            // No error digits arrived within the wait.
            result= -1;
            return result;
        }

        /// <summary>
        /// Sends the one-byte stop command (frame 0x00 0x01 0x05) and waits up to 1000 ms for an
        /// answer, opening the stream first if none exists. It then closes and forgets the stream
        /// whatever the result.
        /// </summary>
        private int StopLinuxBridge()
        {
            int retr = -1;
            byte[] recvData = new byte[64];
            List<byte> sendData = new List<byte>();
            sendData.Add((byte)TestTcpCmd.TCP_CMD_STOP);
            int len = sendData.Count;
            sendData.Insert(0, (byte)(len / 256));
            sendData.Insert(1, (byte)(len % 256));
            retr = SendRecvOverLinuxBridge(sendData.ToArray(), recvData, 1000);
            if (nwStreamLinux != null)
            {
                try
                {
                    nwStreamLinux.Close();
                }
                catch { }
                nwStreamLinux = null;
            }
            return retr;
        }
    }
}
