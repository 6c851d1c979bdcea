/*
 * Helpers of the Quadanex driver: the text form of a batch line, hex text of a byte buffer, and
 * the start/end of the device link (EndXX closes the link opened after StartXX; P_POS calls it
 * when the program closes).
 */
using System;
using System.Text;

namespace CashRegister.Quadanex
{
    public static class Utils
    {
        private static bool _started;

        /// <summary>
        /// One batch line: the fields in the order of BatchTranItem, each followed by ";", the line
        /// ended by a carriage return.
        /// </summary>
        public static string BatchTranItemString(BatchTranItem item)
        {
            var sb = new StringBuilder();
            foreach (var field in new[] { item.ProcessType, item.DepartId, item.PLUId, item.NONTAXId, item.CollId, item.Quantity,
                item.UnitPrice, item.Barcode, item.Rate, item.ItemName, item.Amount, item.TranId, item.FreeText })
            {
                sb.Append(field ?? "").Append(';');
            }
            return sb.Append(Constants.vbCr).ToString();
        }

        /// <summary>
        /// The first length bytes as lowercase hex pairs, e.g. {0x0A, 0xFF} gives "0aff".
        /// </summary>
        public static string ByteArrayToHexString(byte[] bytes, int length)
        {
            var sb = new StringBuilder(length * 2);
            for (int i = 0; i < length && i < bytes.Length; i++)
                sb.Append(bytes[i].ToString("x2"));
            return sb.ToString();
        }

        public static void StartXX()
        {
            _started = true;
        }

        public static void EndXX()
        {
            if (!_started) return;
            _started = false;
            try
            {
                DLL.CloseComm();
            }
            catch (DllNotFoundException)
            {
            }
            catch (EntryPointNotFoundException)
            {
            }
        }
    }
}
