/*
 * Runs a TCP server that hands each accepted connection to its own background thread. That thread
 * reads request bytes, passes them to the object returned by XmlProcessor.GetInstance, and writes
 * the returned bytes back on the same stream. StartListener binds the socket and starts the accept
 * loop on a background thread, and that loop uses the listener StartListener creates. StopListener
 * raises a flag and stops the socket, which makes the blocked accept call throw and ends the loop.
 * Every thread appends to one log file under a static lock, with each line tagged E, D or I.
 */
using System;
using System.Xml.Serialization;
using System.Net.Sockets;
using System.Threading;
using System.IO;
using System.Net;

namespace IntegrationCore
{
    public class IntegrationListener
    {
        /// <summary>
        /// A relative path resolves against the process's current directory. LogPath can change it
        /// while the server runs.
        /// </summary>
        private string logPath = "log.txt";
        /// <summary>
        /// Static, so all instances and all client threads share one lock, and appends from
        /// different threads do not interleave.
        /// </summary>
        private static readonly object logLock = new object();

        public IntegrationListener()
        {
            
        }

        private string listenerIp = "127.0.0.1";
        public string ListenerIp
        {
            get { return listenerIp; }
        }

        private int listenerPort = 5001;
        public int ListenerPort
        {
            get { return listenerPort; }
        }

        public string LogPath
        {
            get { return logPath; }
            set { logPath = value; }
        }

        /// <summary>
        /// Milliseconds a connection may wait for data. The poll in OnClientConnected sleeps 10 ms
        /// per step, so about 200 steps pass before an idle client is closed.
        /// </summary>
        private const int CONNECTION_TIMEOUT = 2000;

        TcpListener tcpListenerRetail;

        private Thread threadForRetail;
        /// <summary>
        /// Read by the accept loop after each accepted client. StartListener sets it to false and
        /// StopListener sets it to true.
        /// </summary>
        private bool stopRetailThread;

        /// <summary>
        /// Parses the IP text, binds a listener to that address and port, and starts the accept
        /// thread, returning true once running. If listening cannot start, that is logged and false
        /// is returned before any thread is created. A malformed address or any other setup error
        /// reaches the outer catch and also returns false.
        /// </summary>
        public bool StartListener(string integrationIP, int integrationPort)
        {
            IPEndPoint endPoint=null;
            try
            {
                IPAddress ipAddress = IPAddress.Parse(integrationIP);
                endPoint = new IPEndPoint(ipAddress, integrationPort);

                tcpListenerRetail = new TcpListener(endPoint);

                try
                {
                    tcpListenerRetail.Start();
                }
                catch (Exception ex)
                {
                    LogError("TCP-IP Server  For Retail could not be started, check parameters file");
                    return false;
                }

                threadForRetail = new Thread(new ThreadStart(ListenForRetail));
                // A background thread does not keep the process alive on exit.
                threadForRetail.IsBackground = true;
                stopRetailThread = false;
                threadForRetail.Start();
                tcpListenerRetail.Start();
            }
            catch (Exception e)
            {
                return false;
            }
            // endPoint is set by this point, since every failure above has already returned.
            LogInfo(String.Format("TCP-IP server For Retail started, IP {0}, Port {1}", endPoint.Address.ToString(), endPoint.Port));
            return true;
        }

        /// <summary>
        /// Sets the stop flag and stops the listener, so a thread blocked in AcceptTcpClient
        /// returns and the accept loop ends.
        /// </summary>
        public void StopListener()
        {
            stopRetailThread = true;
            if (tcpListenerRetail != null)
                tcpListenerRetail.Stop();
        }

        /// <summary>
        /// The stop flag is checked only after an accept returns. Any exception from
        /// AcceptTcpClient, including the one caused by StopListener stopping the socket, ends the
        /// loop and is logged as an error.
        /// </summary>
        private void ListenForRetail()
        {
            try
            {
                do
                {
                    TcpClient clientSocket = tcpListenerRetail.AcceptTcpClient();
                    Thread dataModThread = new Thread(new ParameterizedThreadStart(OnClientConnected));
                    dataModThread.Start(clientSocket);
                    dataModThread.IsBackground = true;
                } while (!stopRetailThread);
            }
            catch (Exception ex)
            {
                LogError("Listen stoppped for Retail; " + ex.ToString());
            }
        }

        /// <summary>
        /// Serves one client until it disconnects, stays idle for CONNECTION_TIMEOUT ms, or a read
        /// returns 0 bytes. Each pass waits for data, reads one chunk, gets a reply from
        /// ProcessBytes and writes it back. An exception inside a pass is logged and the loop
        /// starts another pass.
        /// </summary>
        private void OnClientConnected(object client)
        {
            XmlProcessor integrator = XmlProcessor.GetInstance();

            TcpClient clientSocket = (TcpClient)client;
            // The peer address is logged once per connection, before any data is read.
            LogInfo(String.Format("IP: {0}",clientSocket.Client.RemoteEndPoint.ToString()));

            while (true)
            {
                try
                {
                    if (!clientSocket.Connected)
                        break;

                    NetworkStream networkStream = clientSocket.GetStream();
                    byte[] bytesFrom = new byte[8196];
                    int timeout = 0;
                    // Polls every 10 ms instead of blocking in Read, so an idle client is closed
                    // after the timeout. The Connected check after this loop then ends the
                    // session.
                    while (!networkStream.DataAvailable)
                    {
                        Thread.Sleep(10);
                        timeout += 10;
                        if (timeout >= CONNECTION_TIMEOUT)
                        {
                            clientSocket.Close();
                            break;
                        }

                        if (!clientSocket.Connected)
                            break;
                    }

                    if (!clientSocket.Connected)
                        break;

                    // Only the bytes actually read are passed to ProcessBytes.
                    int bytesRead = networkStream.Read(bytesFrom, 0, bytesFrom.Length);
                    // A read of 0 bytes means the peer has closed its side, so the session ends.
                    if (bytesRead == 0)
                        break;
                    Array.Resize(ref bytesFrom, bytesRead);
                    LogInfo("Packet Received, it is being parsed");

                    byte[] outBytes = null;

                    // The request bytes go to the XmlProcessor, and whatever bytes it returns are
                    // sent back unchanged.
                    outBytes = integrator.ProcessBytes(bytesFrom);                

                    // A write failure is logged here and does not leave the loop. The next pass
                    // checks Connected again.
                    try
                    {
                        networkStream.Write(outBytes, 0, outBytes.Length);
                        networkStream.Flush();
                        LogInfo("Response has been sent");
                    }
                    catch (Exception ex)
                    {
                        LogError("Error: " + ex.Message);
                    }
                }
                catch (Exception e)
                {
                    LogError("Error on parsing message");
                }
            }
        }

        /// <summary>
        /// Each log method writes one line: a level letter, the local time as day.month.year
        /// hours:minutes, then the text, ending in a newline.
        /// </summary>
        public void LogError(string errLine)
        {
            string logStr = string.Format("E {0:dd.MM.yyyy HH:mm} {1}\n", DateTime.Now, errLine);

            lock (logLock)
                File.AppendAllText(logPath, logStr);
        }

        public void LogData(string strLog)
        {
            string logStr = string.Format("D {0:dd.MM.yyyy HH:mm} {1}\n", DateTime.Now, strLog);

            lock (logLock)
                File.AppendAllText(logPath, logStr);
        }

        public void LogInfo(string strInfo)
        {
            string logStr = string.Format("I {0:dd.MM.yyyy HH:mm} {1}\n", DateTime.Now, strInfo);

            lock (logLock)
                File.AppendAllText(logPath, logStr);
        }       
    }
}
