/*
 * Issues sequential transaction numbers and keeps the last one in a file named otran.trn beside
 * the calling assembly. The counter is read from the file on first use and then kept in memory.
 * Every new or reset number is written back immediately. Both methods take the same lock, so
 * concurrent callers in one process get distinct numbers.
 */
using System;
using System.IO;
using RalriVo.Utils;

namespace RalriVo.Utils
{
    static class TransNo
    {
        ///<summary>File to store the last transaction number</summary>
        private static string _TrannoFilePath = System.IO.Path.Combine(System.IO.Path.GetDirectoryName( System.Reflection.Assembly.GetCallingAssembly().Location),"otran.trn");
        ///<summary>Last transaction number</summary>
        private static int _TransNo;
        /// <summary>
        /// Guards the counter, the read flag and the file writes for GetNewTransNo and
        /// ResetTransNo.
        /// </summary>
        private static object _Sync = new object();
        /// <summary>
        /// Stays false when the read fails, so each later GetNewTransNo tries the file again.
        /// </summary>
        private static bool _Readed = false;

        /// <summary>
        /// Read the transaction number from file
        /// </summary>
        private static void ReadTransNo()
        {
            try
            {
                // OpenOrCreate makes an empty file on first use; if fewer than 32 bytes are read,
                // the rest of the buffer stays zero.
                using (FileStream fs = File.Open(_TrannoFilePath, FileMode.OpenOrCreate))
                {
                    byte[] readbuffer = new byte[32];
                    fs.Seek(0, SeekOrigin.Begin);
                    fs.Read(readbuffer, 0, 32);
                    // The number lives in the three bytes at offsets 4 to 6, decoded by
                    // HexUtil.BcdToInt; SaveTransNo writes the same span.
                    _TransNo = HexUtil.BcdToInt(readbuffer, 4, 3);
                }

                _Readed = true;
            }
            catch (Exception)
            {
                // Any failure to open or read restarts the count at 0, so the next number issued
                // is 1.
                _TransNo = 0;
            }

        }
        /// <summary>
        /// Store the transaction number to file.
        /// </summary>
        private static void SaveTransNo()
        {
            
                // Unlike ReadTransNo there is no catch here, so a failed open or write propagates
                // out of the caller after the in-memory counter has already changed.
                using (FileStream fs = File.Open(_TrannoFilePath, FileMode.OpenOrCreate))
                {
                    byte[] writeBuffer = new byte[32];
                    
                    byte[] trannoFixed = HexUtil.IntToBcd(_TransNo, 3);

                    // All bytes of the record other than 4 to 6 are written as zero.
                    Array.Copy(trannoFixed, 0, writeBuffer, 4, 3);

                    fs.Seek(0, SeekOrigin.Begin);

                    // Writing from position 0 overwrites the 32-byte record in place; OpenOrCreate
                    // does not truncate, so any longer content after it remains.
                    fs.Write(writeBuffer, 0, 32);
                }
        }
        
        internal static int GetNewTransNo()
        {
            lock (_Sync)
            {
                if (!_Readed) ReadTransNo();
                _TransNo++;
                // Keeps numbers within 1 to 999999: 999999 increments to 1000000 and wraps to 1,
                // so 0 is never returned here.
                if (_TransNo > 999999)
                    _TransNo = 1;

                // Saved before returning, so a restart continues after the number just issued.
                SaveTransNo();
                return _TransNo;
            }
        }

        internal static int ResetTransNo()
        {
            
            lock (_Sync)
            {
                // The reset leaves _Readed unchanged. If nothing was read yet, the next
                // GetNewTransNo reads back the 0 saved here and returns 1.
                _TransNo = 0;

                SaveTransNo();
                return _TransNo;
            }
        }
       
    }
}
