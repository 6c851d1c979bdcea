/*
 * Declares the entry points of the payment terminal's native library QUADANEX_PCPOSOKC.dll for
 * P/Invoke. All of them use the cdecl calling convention and SetLastError, so
 * Marshal.GetLastWin32Error can be read after any call. They cover opening and closing the
 * terminal link, reading and setting its connection settings, switching message encryption and
 * logging, reporting device info and sending tagged commands. The class holds no managed state
 * beyond the public static CrcTable, and the declarations themselves impose no call order.
 */
using System;
using IntegrationHub;
using System.Runtime.InteropServices;

namespace CashRegister.Quadanex
{
    public class DLL
    {
        public static ushort[] CrcTable;


        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern void CloseComm();
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int OpenComm(COMMTYPE commType, CommMedia cm, int nWaitTimeOut = 60);
        /// <summary>
        /// Takes the serial port, server address and port as separate ANSI strings instead of a
        /// CommMedia value; nWaitTimeOut is 60 when omitted.
        /// </summary>
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int OpenCommEx(COMMTYPE commType, String strSerialPort, String strServerAddr, int iServerPort, int nWaitTimeOut = 60);
        /// <summary>
        /// bool results use default marshaling and are read as a four-byte Win32 BOOL.
        /// </summary>
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern bool GetEncryptedMsgStatus();
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern bool GetLogStatus();
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetDeviceInfo(String strExtDevVendor, String strExtDevModel, String strVersion);
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetEncryptedMsgStatus(bool isEnc);
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern void SetLogStatus(bool EnableStat, string strLogPath = "");
        /// <summary>
        /// Declared with the Unicode charset, unlike the other entry points. Request and response
        /// Members are passed by reference, so both travel in and out of the call.
        /// </summary>
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Unicode, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int SendCmdToDevice(Tags Tag, ref Members reqMembers, ref Members respMembers);
        /// <summary>
        /// Same as SendCmdToDevice but with an explicit wait; callers that omit nWaitTime get
        /// 30000.
        /// </summary>
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Unicode, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int SendCmdToDeviceCustomTimeout(Tags Tag, ref Members reqMembers, ref Members respMembers, int nWaitTime = 30000);
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern bool isValidCommunicator();
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int SetCommunicateConfig(COMMTYPE commType, String strSerialPort, String strServerAddr, int iServerPort);
        /// <summary>
        /// Takes raw IntPtr buffers for the two strings, so the caller allocates, reads and frees
        /// that memory; commType and iServerPort come back through ref.
        /// </summary>
        [DllImport("QUADANEX_PCPOSOKC.dll", CharSet = CharSet.Ansi, SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
        public static extern int GetCommunicateConfig(ref int commType, IntPtr strSerialPort, IntPtr strServerAddr, ref Int32 iServerPort);

        /// <summary>
        /// The values are the ASCII control codes EOT, ACK and NAK.
        /// </summary>
        public enum ECR_ANSWER
        {
            EOT = 0x04,
            ACK = 0x06,
            NACK = 0x15
        };
    }
}
