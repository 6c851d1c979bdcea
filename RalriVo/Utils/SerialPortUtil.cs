/*
 * Wraps one SerialPort and applies a SerialPortConfigurationType to it. Init closes the port if it
 * is open and copies the settings across under a lock. SetPort changes only the port name, and
 * first runs Init with defaults if no configuration was ever applied. Neither method opens the
 * port, so callers open it after configuring.
 */
#region using directives

using System;
using System.IO.Ports;

#endregion

namespace RalriVo.Utils
{
    /// <summary>
    /// Collections of serialPort basic operation
    /// to configure
    /// transmit receive
    /// open port
    /// close port
    /// available port
    /// etc
    /// 
    /// </summary>
    class SerialPortUtil
    {
        /// <summary>
        /// Null until Init runs, either directly or through SetPort. Init keeps the caller's
        /// instance rather than a copy, so later edits to it show in Config but reach Port only on
        /// the next Init.
        /// </summary>
        private SerialPortConfigurationType _Config; 
        public SerialPortUtil()
        {
            Port = new SerialPort();
        }

        public SerialPort Port { get; private set; }
        internal SerialPortConfigurationType Config
        {
            get
            {
                return _Config;
            }
        }

        internal static string[] GetPortNames()
        {
            return SerialPort.GetPortNames();
        }

        /// <summary>
        /// create serial port instance
        /// </summary>
        /// <param name="comport"></param>
        internal void SetPort(string comport)
        {
            // Without a prior Init, Config is null and the next line would throw. Init(null) also
            // resets Port to all the defaults, including the name COM1, before that name is
            // replaced.
            if (Config == null) Init(null);
            Config.COMPortName = comport;
            if (Port.PortName != comport)
            {
                // SerialPort refuses a PortName change while open, so the port is closed first and
                // is left closed.
                if (Port.IsOpen) Port.Close();
                Port.PortName = comport;
            }
        }

        /// <summary>
        /// initialize configurable ports
        /// </summary>
        internal void Init(SerialPortConfigurationType config)
        {
            if (config == null) config = new SerialPortConfigurationType();
            _Config = config; 

            // Serializes reconfiguration so that two Init calls cannot interleave their property
            // writes on the shared Port.
            lock (Lock_)
            {
                try
                {
                    // PortName cannot be set on an open SerialPort, so the port is closed here and
                    // stays closed after Init.
                    if (Port.IsOpen)
                    {
                        Port.Close();
                    }

                    Port.PortName = _Config.COMPortName;
                    Port.BaudRate = _Config.BaudRate;
                    // Values outside 5 to 8 are not passed through; 9 or 0, for example, both
                    // become 8.
                    if (_Config.DataBits >4 && _Config.DataBits <9)
                    {
                        Port.DataBits = _Config.DataBits;
                    }
                    else
                    {
                        Port.DataBits = 8;
                    }
                    Port.Parity = _Config.Parity;
                    Port.StopBits = _Config.StopBits;
                    Port.Handshake = _Config.FlowControl;
                    // Only the read timeout is set; WriteTimeout keeps whatever value the
                    // SerialPort already had.
                    Port.ReadTimeout = _Config.TimeOut;
                }
                catch (Exception)
                {
                    throw;
                }
            }

        }

        object Lock_ = new object();
    }
}
