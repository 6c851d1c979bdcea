/*
 * Holds the settings for one serial connection. The constructor fills in COM1 at 115200 baud, 8
 * data bits, one stop bit, no parity, no handshake and a 5000 timeout. SerialPortUtil.Init copies
 * these properties onto a SerialPort.
 */
#region using directives

using System.Linq;
using System.Text;
using System.IO.Ports;
using System.Management;

#endregion

namespace RalriVo.Utils
{
    /// <summary>
    /// Usefull for COM port setting
    /// </summary>
    class SerialPortConfigurationType
    {
        public SerialPortConfigurationType()
        {
            COMPortName = "COM1";
            this.BaudRate = 115200;
            this.DataBits = 8;
            this.StopBits = StopBits.One;
            this.Parity = Parity.None;
            this.FlowControl = Handshake.None;
            this.TimeOut = 5000;
        }

        /// <summary>
        /// SerialPortUtil.Init copies this to SerialPort.ReadTimeout, so it is in milliseconds and
        /// bounds reads only, not writes.
        /// </summary>
        public int TimeOut { get;set; }
        public string COMPortName { get;set; }

        /// <summary>
        /// the baudrate
        /// </summary>
        public int BaudRate { get; set; }

        /// <summary>
        /// SerialPortUtil.Init passes through only 5 to 8 and uses 8 for any other value.
        /// </summary>
        public int DataBits { get; set; }

        public Parity Parity { get; set; }

        public StopBits StopBits { get; set; }

        public Handshake FlowControl { get; set; }

        /// <summary>
        /// Joins the six settings with commas in a fixed order; the defaults give
        /// "COM1,115200,8,One,None,None".
        /// </summary>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append(COMPortName);
            sb.Append(",");
            sb.Append(BaudRate.ToString());
            sb.Append(",");
            sb.Append(DataBits.ToString());
            sb.Append(",");
            sb.Append(StopBits.ToString());
            sb.Append(",");
            sb.Append(Parity.ToString());
            sb.Append(",");
            sb.Append(FlowControl.ToString());
            return sb.ToString();
        }
    }
}
