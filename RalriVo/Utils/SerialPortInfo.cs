using System;
using System.IO.Ports;
using System.Management;

namespace RalriVo.Utils
{
    /// <summary>
    /// returns available serial port
    /// </summary>
    static class SerialPortInfo
    {
        /// <summary>
        /// get available ports
        /// </summary>
        /// <returns>Array os string</returns>
        public static string[] GetAvailablePorts()
        {
            // Names come straight from SerialPort.GetPortNames, so the array may be empty and its
            // order is not guaranteed.
            return SerialPort.GetPortNames();
        }
    }
}
