/*
 * Declares the native PCPOSOKC_P.dll entry points used to reach the device: opening and closing
 * the connection, the encryption and logging switches, device identification and sending tagged
 * commands. Every import is a static P/Invoke with the Cdecl convention and SetLastError, so
 * Marshal.GetLastWin32Error can be read right after a call.
 */
namespace CashRegister.Quadanex
{
    using System.Runtime.InteropServices;

    public class DLL
    {
        /// <summary>
        /// It is public and static, so one table is shared by every user of DLL in the process.
        /// </summary>
        public static ushort[] CrcTable;

        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern void CloseComm();
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenComm(COMMTYPE commType, CommMedia cm);
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern int OpenCommEx(COMMTYPE commType, string strSerialPort, string strServerAddr, int iServerPort);
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern bool GetEncryptedMsgStatus();
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern bool GetLogStatus();
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern int SetDeviceInfo(string strExtDevVendor, string strExtDevModel, string strVersion);
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetEncryptedMsgStatus(bool isEnc);
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern void SetLogStatus(bool EnableStat, string strLogPath = "");
        /// <summary>
        /// Both structs go by ref, so the native side works on the caller's own structs and the
        /// reply is read from respMembers after the call.
        /// </summary>
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Unicode, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern int SendCmdToDevice(Tags Tag, ref Members reqMembers, ref Members respMembers);
        [DllImport("PCPOSOKC_P.dll", CharSet=CharSet.Ansi, SetLastError=true, CallingConvention=CallingConvention.Cdecl)]
        public static extern bool isValidCommunicator();

        /// <summary>
        /// The values are the ASCII control codes EOT, ACK and NAK.
        /// </summary>
        public enum ECR_ANSWER
        {
            EOT = 4,
            ACK = 6,
            NACK = 0x15
        }
    }
}
