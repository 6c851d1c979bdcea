// Stand-in for the RealSvrOcxTcp ActiveX control (AxRealSvrOcxTcpLib.AxRealSvrOcxTcp) of a face /
// fingerprint door reader. No COM on Mono: OpenNetwork listens on 127.0.0.1 at the given port, and
// every text line a reader (or a test) sends there is raised as OnReceiveGLogTextOnDoorOpen with
// that line as astrLogText, on the control's thread.
using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;

namespace AxRealSvrOcxTcpLib
{
    public class _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent
    {
        public string astrLogText;

        public _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent(string logText)
        {
            astrLogText = logText;
        }
    }

    public delegate void _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEventHandler(object sender, _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent e);

    public class AxRealSvrOcxTcp : Control, ISupportInitialize
    {
        TcpListener listener;

        public AxHost.State OcxState { get; set; }
        public event _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEventHandler OnReceiveGLogTextOnDoorOpen;

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Starts listening on 127.0.0.1:port; 1 on success, 0 when the port cannot be opened.</summary>
        public int OpenNetwork(int port)
        {
            try
            {
                listener = new TcpListener(IPAddress.Loopback, port);
                listener.Start();
                var l = listener;
                new Thread(() => Accept(l)) { IsBackground = true }.Start();
                return 1;
            }
            catch (SocketException)
            {
                listener = null;
                return 0;
            }
        }

        public int CloseNetwork(int port)
        {
            if (listener != null) listener.Stop();
            listener = null;
            return 1;
        }

        void Accept(TcpListener l)
        {
            try
            {
                while (true)
                {
                    using (var client = l.AcceptTcpClient())
                    using (var reader = new StreamReader(client.GetStream()))
                    {
                        string line;
                        while ((line = reader.ReadLine()) != null)
                            if (line.Trim().Length > 0) Raise(line);
                    }
                }
            }
            catch (Exception) { }
        }

        void Raise(string line)
        {
            var e = new _DRealSvrOcxTcpEvents_OnReceiveGLogTextOnDoorOpenEvent(line);
            if (IsHandleCreated) BeginInvoke((Action)(() => OnReceiveGLogTextOnDoorOpen?.Invoke(this, e)));
            else OnReceiveGLogTextOnDoorOpen?.Invoke(this, e);
        }
    }
}
