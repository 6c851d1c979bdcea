/*
 * Converts between integers, packed BCD bytes, ASCII digit strings, hex text and dates held in
 * fixed-layout byte buffers, mostly as extension methods on byte[], string, int, long, decimal and
 * DateTime. The BCD readers decode each byte with bcd_to_byte into two decimal digits and
 * accumulate the result in base 100. The BCD writers format a value as zero-padded decimal text
 * and pack it two digits per byte through AscToBcd. Date and time helpers build on both
 * directions: BCD fields are read with BcdToInt, or expanded to ASCII with BcdToAsc and then laid
 * out by formatDate or formatTime. All text conversions share one static code page 1254 encoding,
 * which TREncoding also exposes.
 */
using System;
using System.Text;

namespace RalriVo
{
    #region Classes

    public static class HexUtil
    {
        /// <summary>
        /// Code page 1254 encoding shared by BcdToAscStr, GetBytes, GetString and TREncoding; it is
        /// created once, when the class is initialised.
        /// </summary>
        private static Encoding encTr = Encoding.GetEncoding(1254);

        #region HostByteOrder

        /// <summary>
        /// Swaps the two low bytes of v and drops everything above bit 15, so 0x1234 gives 0x3412.
        /// </summary>
        public static int FIX_ENDIAN_16(int v)
        {
            return ((v & 0xff) << 8) | ((v & 0xff00) >> 8);
        }

        /// <summary>
        /// Reverses all four bytes, so 0x12345678 gives 0x78563412. The top byte is masked through
        /// a long, so the right shift brings it down without sign bits spreading into the result.
        /// </summary>
        public static int FIX_ENDIAN_32(int v)
        {
            return ((v & 0xff) << 24) | ((v & 0xff00) << 8) | ((v & 0xff0000) >> 8) | (int)((v & 0xff000000L) >> 24);
        }

        /// <summary>
        /// Reads v[0] as the high byte and v[1] as the low byte, giving a big-endian value in
        /// 0..65535; {0x01, 0x02} gives 0x0102.
        /// </summary>
        public static int GET_ENDIAN_16(byte[] v)
        {
            return (v[0] << 8) | (v[1] );
        }
        
        #endregion

        /// <summary>
        /// Take low-word.
        /// </summary>
        /// <param name="_dw"></param>
        /// <returns></returns>
        public static short LOWORD(int _dw)
        {
            // The cast keeps the bits as they are, so a low word of 0x8000 or above comes back
            // negative.
            return (short)(_dw & 0xffff);
        }

        /// <summary>
        /// Take hi-word.
        /// </summary>
        /// <param name="_dw"></param>
        /// <returns></returns>
        public static short HIWORD(int _dw)
        {
            // The arithmetic shift of a negative value is masked back to 16 bits, so 0xFFFF0000
            // gives 0xFFFF, which the cast turns into -1.
            return (short)((_dw >> 16) & 0xffff);
        }

        public static int MAKELONG(short low, short high)
        {
            // Each half is masked to 16 bits so that a negative low short cannot fill the high
            // word with sign bits; MAKELONG(-1, 0) gives 0x0000FFFF.
            return (low & 0xffff) | ((high & 0xffff) << 16);
        }

        /// <summary>
        /// Türkçe character depens on code page.
        /// </summary>
        public static Encoding TREncoding { get { return encTr; } }

        #region Conversion

        /// <summary>
        /// BCD byte to binary byte.
        /// </summary>
        /// <param name="bcd"></param>
        /// <returns></returns>
        static byte bcd_to_byte(byte bcd)
        {
            // Treats the high nibble as tens and the low nibble as units, so 0x47 gives 47.
            // Nibbles are not range-checked, so 0x1A gives 20.
            return (byte)(((bcd >> 4) & 0x0f) * 10 + (bcd & 0x0f));
        }

        /// <summary>
        /// Uses only the low nibble: 0..9 map to '0'..'9' and 10..15 map to 'A'..'F', so 0x0C gives
        /// 'C'.
        /// </summary>
        static byte abcd_to_asc(byte ucBcd)
        {
            ucBcd &= 0x0f;
            byte uiTemp;

            if (ucBcd <= 0x09)
                uiTemp = (byte)(ucBcd + 0x30);
            else
                uiTemp = (byte)(ucBcd + 0x41 - 0x0a);
            return uiTemp;
        }

        /// <summary>
        /// Expands BCD bytes from nbcdStartIx into iAscLen digit characters at sAscStart, high
        /// nibble first, two characters per source byte. For example, {0x12, 0x34} with iAscLen 3
        /// writes '1', '2', '3'. sAscBuf needs iAscLen free slots from sAscStart.
        /// </summary>
        public static void BcdToAsc(this byte[] sBcdBuf, int nbcdStartIx, byte[] sAscBuf, int sAscStart, int iAscLen)
        {
            int i;
            int sAscIx = sAscStart;
            for (i = nbcdStartIx; i < iAscLen / 2 + nbcdStartIx; i++)
            {
                sAscBuf[sAscIx] = (byte)((sBcdBuf[i] & 0xf0) >> 4);
                sAscBuf[sAscIx] = abcd_to_asc(sAscBuf[sAscIx]);
                sAscIx++;
                sAscBuf[sAscIx] = (byte)(sBcdBuf[i] & 0x0f);
                sAscBuf[sAscIx] = abcd_to_asc(sAscBuf[sAscIx]);
                sAscIx++;
            }
            // After the loop, i already points at the byte after the last full pair, so an odd
            // length takes only that byte's high nibble.
            if (iAscLen % 2 != 0)
            {
                sAscBuf[sAscIx] = (byte)((sBcdBuf[i] & 0xf0) >> 4);
                sAscBuf[sAscIx] = abcd_to_asc(sAscBuf[sAscIx]);
            }
        }

        public static void BcdToAsc(this byte[] sBcdBuf, byte[] sAscBuf, int sAscStart, int iAscLen)
        {
            sBcdBuf.BcdToAsc(0, sAscBuf, sAscStart, iAscLen);
        }

        /// <summary>
        /// Decodes the expanded digits with the shared code page, giving exactly iAscLen
        /// characters; {0x12, 0x34} with length 4 gives "1234".
        /// </summary>
        public static string BcdToAscStr(this byte[] sBcdBuf, int nStart, int iAscLen)
        {
            byte[] sAscBuf = new byte[iAscLen];
            sBcdBuf.BcdToAsc(nStart, sAscBuf, 0, iAscLen);
            return encTr.GetString(sAscBuf, 0, iAscLen);
        }

        /// <summary>
        /// Accumulates each byte as two decimal digits in base 100, so {0x01, 0x23, 0x45} with
        /// length 3 gives 12345. A length of zero or less returns 0. A long holds nine full bytes
        /// (18 digits).
        /// </summary>
        public static long BcdToLong(this byte[] sBcdBuf, int startIndex, int iBcdLen)
        {
            long lValue = 0;
            int ix = startIndex;
            if (!(iBcdLen > 0)) return 0;
            while (iBcdLen-- > 0)
            {
                lValue = lValue * 100 + bcd_to_byte(sBcdBuf[ix]);
                ix++;
            }
            return lValue;
        }


        /// <summary>
        /// Converts 0x0001250 to 12.50$
        /// </summary>
        /// <param name="sBcdBuf"></param>
        /// <param name="startIndex"></param>
        /// <param name="iBcdLen"></param>
        /// <returns></returns>
        public static decimal BcdToAmt(this byte[] sBcdBuf, int startIndex, int iBcdLen)
        {
            decimal dValue = 0;
            int ix = startIndex;
            if (!(iBcdLen > 0)) return 0;
            // Holds back the last byte for the cents that are added after the loop.
            iBcdLen--;
            while (iBcdLen-- > 0)
            {
                dValue = dValue * 100 + bcd_to_byte(sBcdBuf[ix]);
                ix++;
            }
            dValue += (decimal)bcd_to_byte(sBcdBuf[ix]) / 100;
            return dValue;
        }

        /// <summary>
        /// Unpacks nibbles as decimal digits in base 100, like BcdToLong, then divides by 100 to
        /// place two decimals, so {0x12, 0x50} gives 12.5. A non-positive nBytes skips the loop and
        /// returns 0.
        /// </summary>
        public static double BcdToDouble(this byte[] bcds, int startOf, int nBytes)
        {
            double unPacked = 0.0D;
            uint ixPack = 0;
            for (ixPack = 0; ixPack < nBytes; ++ixPack)
            {
                unPacked *= 100;
                unPacked += 10 * (bcds[startOf + ixPack] >> 4);
                unPacked += bcds[startOf + ixPack] & 0xF;
            }
            return unPacked / 100;
        }

        /// <summary>
        /// Uses the same base-100 accumulation as BcdToLong but in an int, which fits four full
        /// bytes (eight digits). The BCD date readers use it for each field.
        /// </summary>
        public static int BcdToInt(this byte[] sBcdBuf, int startIndex, int iBcdLen)
        {
            int iValue = 0;
            int ix = startIndex;
            if (!(iBcdLen > 0)) return 0;
            while (iBcdLen-- > 0)
            {
                iValue = iValue * 100 + bcd_to_byte(sBcdBuf[ix]);
                ix++;
            }
            return iValue;
        }

        /// <summary>
        /// Read first 4 bytes as int32.
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="nStartIx"></param>
        /// <param name="nLen"></param>
        /// <returns></returns>
        public static int Byte2Int(this byte[] buffer, int nStartIx, int nLen)
        {
            // Copies nLen bytes in reverse order into the low positions of a four-byte scratch
            // array, which BitConverter reads in machine byte order. On a little-endian machine
            // the source is therefore read as big-endian, so {0x01, 0x02} with nLen 2 gives 258.
            // Unused high bytes stay zero.
            byte[] nValue = new byte[4];
            for (int i = 0; i < nLen; i++)
            {
                nValue[nLen - i - 1] = buffer[nStartIx + i];
            }
            return BitConverter.ToInt32(nValue, 0);
        }

        /// <summary>
        /// Converts 4 bytes as int32.
        /// </summary>
        /// <param name="buffer"></param>
        /// <returns></returns>
        public static int Byte2Int(this byte[] buffer)
        {
            return Byte2Int(buffer, 0, 4);
        }

        /// <summary>
        /// Converts int32 to byte[] as 4 bytes.
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public static byte[] Int2byte(int value)
        {
            int mask_v = 255;
            byte[] tmp_b = new byte[4];
            // Writes big-endian, most significant byte at index 0, so 258 gives {0x00, 0x00, 0x01,
            // 0x02}. Shift binds tighter than &, so each mask is moved up before it is applied.
            // The byte cast drops the sign bits that the arithmetic shift brings in for negative
            // values.
            tmp_b[3] = (byte)(value & mask_v);
            tmp_b[2] = (byte)((value & mask_v << 8) >> 8);
            tmp_b[1] = (byte)((value & mask_v << 16) >> 16);
            tmp_b[0] = (byte)((value & mask_v << 24) >> 24);
            return tmp_b;
        }

        /// <summary>
        /// Converts int16 to byte[] as 2 bytes.
        /// </summary>
        /// <param name="shortvar"></param>
        /// <returns></returns>
        public static byte[] Short2byte(short shortvar)
        {
            int mask_v = 255;
            byte[] tmp_b = new byte[2];
            // Big-endian: the high byte goes to index 0, so 0x0102 gives {0x01, 0x02}.
            tmp_b[1] = (byte)(shortvar & mask_v);
            tmp_b[0] = (byte)((shortvar >> 8) & mask_v);
            return tmp_b;
        }

        public static short Byte2short(byte[] buf)
        {
            return Byte2short(buf, 0);
        }

        public static short Byte2short(byte[] buf, int startIx)
        {
            short high = 0;
            short low = 0;
            // Joins buf[startIx] as the high byte with the next byte as the low byte. The short
            // arithmetic wraps, so {0xFF, 0xFF} gives -1 and {0x80, 0x00} gives -32768.
            high = buf[startIx];
            high <<= 8;
            low = buf[startIx + 1];
            return (short)(high + low);
        }
        #endregion

        #region TDSQ format functions

        /// <summary>
        /// XORs length bytes, starting at startIndex, into one check byte. Note that length comes
        /// before startIndex in the parameters. A length of zero returns 0, and running it over
        /// data plus its own check byte yields 0.
        /// </summary>
        public static byte CalculateXORC(this byte[] buffer, int length, int startIndex)
        {
            byte checkSum = 0;
            for (int ix = startIndex; ix < length + startIndex; ix++)
            {
                checkSum ^= buffer[ix];
            }
            return checkSum;
        }

        /// <summary>
        /// Format the YYYYmmdd to nice yyyy-mm-dd.
        /// </summary>
        /// <param name="ascDate"></param>
        /// <param name="startIx"></param>
        /// <returns></returns>        
        public static string formatDate(this byte[] ascDate, int startIx)
        {
            // Takes eight ASCII characters as a four-character year, two-character month and
            // two-character day, copies them as they are, and joins them with '-'.
            return
                string.Format("{0}-{1}-{2}",
                System.Text.Encoding.ASCII.GetString(ascDate, startIx, 4),//year
                System.Text.Encoding.ASCII.GetString(ascDate, startIx + 4, 2),//mon
                System.Text.Encoding.ASCII.GetString(ascDate, startIx + 6, 2));
        }

        /// <summary>
        /// format the hhmmss to nice hh:mm:ss
        /// </summary>
        /// <param name="ascTime"></param>
        /// <param name="startIx"></param>
        /// <returns></returns>
        public static string formatTime(this byte[] ascTime, int startIx)
        {
            // Takes six ASCII characters as three two-character pairs and joins them with ':'.
            return
                string.Format("{0}:{1}:{2}",
                System.Text.Encoding.ASCII.GetString(ascTime, startIx, 2),//hour
                System.Text.Encoding.ASCII.GetString(ascTime, startIx + 2, 2),//min
                System.Text.Encoding.ASCII.GetString(ascTime, startIx + 4, 2));
        }

        #endregion

        #region DateTime conversion

        /// <summary>
        /// 
        /// </summary>
        /// <param name="bcd"></param>
        /// <param name="startIx"></param>
        /// <param name="shortYear">Set true if first byte is year last bytes YYMMDDhhmmss.</param>
        /// <returns></returns>
        public static DateTime Bcd2DateTime(this byte[] bcdDate, int startIx, bool shortYear)
        {
            // Brings both layouts to seven BCD bytes (a two-byte year, then month, day, hour,
            // minute and second), which BcdToInt then reads. For shortYear, the six source bytes
            // move one place right and 0x20 is placed in front as the century, so a year byte 0xYY
            // reads as 20YY. DateTime throws ArgumentOutOfRangeException for an out-of-range
            // field.
            byte[] temp = new byte[7];
            if (shortYear)
            {
                Array.Copy(bcdDate, startIx, temp, 1, 6);

                temp[0] = 0x20;
            }
            else
                Array.Copy(bcdDate, startIx, temp, 0, 7);
            return new DateTime(
                temp.BcdToInt(0, 2),
                temp.BcdToInt(2, 1),
                temp.BcdToInt(3, 1),
                temp.BcdToInt(4, 1),
                temp.BcdToInt(5, 1),
                temp.BcdToInt(6, 1));
        }

        public static DateTime Bcd2DateTime(this byte[] bcdDate, int startIx)
        {
            return Bcd2DateTime(bcdDate, startIx, false);
        }

        public static DateTime Bcd2Date(this byte[] bcdDate, int startIx)
        {
            return Bcd2Date(bcdDate, startIx, false);
        }

        public static DateTime Bcd2Date(this byte[] bcdDate, int startIx, bool shortyear)
        {
            // The long layout reads a two-byte BCD year, then month and day. The short layout
            // reads a one-byte year and adds 2000, so valid BCD years fall in 2000..2099.
            if (!shortyear)
                return new DateTime(
                    bcdDate.BcdToInt(startIx, 2),
                    bcdDate.BcdToInt(startIx + 2, 1),
                    bcdDate.BcdToInt(startIx + 3, 1));
            else
                return new DateTime(2000 + bcdDate.BcdToInt(startIx, 1),
                    bcdDate.BcdToInt(startIx + 1, 1),
                    bcdDate.BcdToInt(startIx + 2, 1)
                    );
        }

        public static string Bcd2FmtDate(this byte[] bcdDate, int startIx)
        {
            // Expands four BCD bytes (a two-byte year, month, day) into eight ASCII digits and
            // formats them as yyyy-mm-dd. The ninth byte of dest is never read.
            byte[] dest = new byte[9];
            byte[] temp = new byte[4];
            Array.Copy(bcdDate, startIx, temp, 0, 4);
            temp.BcdToAsc(dest, 0, 8);

            return dest.formatDate(0);
        }

        public static string BcdShrt2FmtDate(this byte[] bcdDate, int startIx)
        {
            byte[] dest = new byte[9];
            byte[] temp = new byte[4];
            // Places the three year-month-day bytes after a 0x20 century byte, so the same
            // eight-digit expansion gives a 20yy date.
            Array.Copy(bcdDate, startIx, temp, 1, 3);
            temp[0] = 0x20;
            temp.BcdToAsc(dest, 0, 8);

            return dest.formatDate(0);
        }

        public static string Bcd2FmtTime(this byte[] bcdTime, int startIx)
        {
            // Expands three BCD bytes (hour, minute, second) into six ASCII digits and formats
            // them as hh:mm:ss.
            byte[] dest = new byte[16];
            bcdTime.BcdToAsc(startIx, dest, 0, 6);

            return dest.formatTime(0);
        }

        public static DateTime Bcd2Time(this byte[] bcdTime, int startIx)
        {
            // Only the time of day carries information; the date part is a fixed constant, so
            // callers should compare only TimeOfDay.
            return new DateTime(2000, 1, 1,
                bcdTime.BcdToInt(startIx, 1),
                bcdTime.BcdToInt(startIx + 1, 1),
                bcdTime.BcdToInt(startIx + 2, 1)
                );
        }

        #endregion

        #region bcd conversion reverse


        /// <summary>
        /// Maps '0'..'9' to 0..9 and 'A'..'F' or 'a'..'f' to 10..15. The characters from ':' to '?'
        /// map to 10..15 by their offset from '0'. Anything else gives 0x0F.
        /// </summary>
        static byte aasc_to_bcd(byte ucAsc)
        {
            byte uiTemp;

            //GetBcdByte
            if ((ucAsc >= 0x30) && (ucAsc <= 0x39))
                uiTemp = (byte)(ucAsc - 0x30);
            else if ((ucAsc >= 0x41) && (ucAsc <= 0x46))
                uiTemp = (byte)(ucAsc - 0x41 + 0x0a);
            else if ((ucAsc >= 0x61) && (ucAsc <= 0x66))
                uiTemp = (byte)(ucAsc - 0x61 + 0x0a);
            else if ((ucAsc > 0x39) && (ucAsc <= 0x3f))
                uiTemp = (byte)(ucAsc - 0x30);
            else
                uiTemp = 0x0f;
            return uiTemp;
        }

        /// <summary>
        /// Converts string to BCD buffer.
        /// </summary>
        /// <param name="ascBuf"></param>
        /// <param name="iAscLen"></param>
        /// <returns></returns>
        public static byte[] AscToBcd(this string ascBuf, int iAscLen)
        {
            int i, sAscIx;
            // Packs two characters per byte, first character in the high nibble, into iAscLen/2
            // bytes rounded up. A string shorter than iAscLen is padded on the right with '0';
            // extra characters beyond iAscLen are not read. With an odd length the last low nibble
            // is 0, so "123" with length 3 gives {0x12, 0x30}.
            byte[] rBcdBuf = new byte[iAscLen / 2 + iAscLen % 2];
            sAscIx = 0;

            if (ascBuf.Length < iAscLen)
                ascBuf = ascBuf + new string('0', iAscLen - ascBuf.Length);
            for (i = 0; i < (iAscLen + 1) / 2; i++)
            {
                char la = ascBuf[sAscIx];
                rBcdBuf[i] = (byte)(aasc_to_bcd((byte)la) << 4);
                rBcdBuf[i] |= (byte)((++sAscIx < iAscLen) ? aasc_to_bcd((byte)ascBuf[sAscIx]) : 0x0);
                sAscIx++;
            }
            return rBcdBuf;
        }

        public static byte[] IntToBcd(this int iSrcValue, int iBcdLen)
        {
            // Formats the value as at least iBcdLen*2 zero-padded decimal digits and packs them,
            // so 1234 with length 3 gives {0x00, 0x12, 0x34}. When the text has more digits,
            // AscToBcd keeps only the leading iBcdLen*2.
            string fmt = string.Format("D{0}", iBcdLen * 2);
            string value = string.Format("{0:" + fmt + "}", iSrcValue);
            return value.AscToBcd(iBcdLen * 2);
        }

        public static byte[] AmountToBcd(this decimal dSrcValue, int iBcdLen)
        {
            // Scales to cents, and the int cast drops any further fraction toward zero. So 12.505
            // becomes 1250, which packs to {0x00, 0x12, 0x50} with length 3.
            int i_value = (int)(dSrcValue * 100);
            return IntToBcd(i_value, iBcdLen);
        }

        public static byte[] LongToBcd(this long iSrcValue, int iBcdLen)
        {
            // Same zero-padded formatting and packing as IntToBcd, applied to a long.
            string fmt = string.Format("D{0}", iBcdLen * 2);
            string value = string.Format("{0:" + fmt + "}", iSrcValue);
            return value.AscToBcd(iBcdLen * 2);
        }

        #endregion

        #region String&Encoding


        /// <summary>
        /// Extract bytes from string
        /// </summary>
        /// <param name="data"></param>
        /// <param name="start"></param>
        /// <param name="count"></param>
        /// <returns></returns>
        public static byte[] GetBytes(this string data, int start, int count)
        {
            // When fewer than count characters remain after start, the string is padded with '\0'
            // so that Substring can take exactly count characters. With the single-byte code page
            // this yields count bytes.
            if (data.Length - start < count)
                data += new string('\0', count - (data.Length - start));
            return encTr.GetBytes(data.Substring(start, count));
        }

        /// <summary>
        /// Get all bytes.
        /// </summary>
        /// <param name="data"></param>
        /// <returns></returns>
        public static byte[] GetBytes(this string data)
        {
            return encTr.GetBytes(data);
        }

        /// <summary>
        /// Gets string from buffer.
        /// </summary>
        /// <param name="data"></param>
        /// <param name="start"></param>
        /// <param name="count"></param>
        /// <returns></returns>
        public static string GetString(this byte[] data, int start, int count)
        {
            // Decodes with the shared code page and removes trailing '\0' padding, such as the
            // padding GetBytes adds.
            return encTr.GetString(data, start, count).TrimEnd('\0');
        }

        /// <summary>
        /// Reach YYMMDD from date.
        /// </summary>
        /// <param name="date"></param>
        /// <returns></returns>
        public static byte[] DateToBcd(this DateTime date)
        {
            // Defaults to the two-digit year, giving three bytes.
            return DateToBcd(date, true);
        }

        /// <summary>
        /// Reach date as YYMMDD or YYYYMMDD
        /// </summary>
        /// <param name="date"></param>
        /// <param name="longYear"></param>
        /// <returns></returns>
        public static byte[] DateToBcd(this DateTime date, bool longYear)
        {
            // yyyyMMdd packs into four bytes and yyMMdd into three, matching what Bcd2Date reads.
            if (longYear)
                return AscToBcd(date.ToString("yyyyMMdd"), 8);
            else
                return AscToBcd(date.ToString("yyMMdd"), 6);
        }

        public static byte[] DateTimeToBcd(this DateTime date, bool longYear)
        {
            // Packs year through second as seven bytes with a four-digit year or six with a
            // two-digit year, the layouts Bcd2DateTime reads. HH keeps hours in 00..23.
            if (longYear)
                return AscToBcd(date.ToString("yyyyMMddHHmmss"), 14);
            else
                return AscToBcd(date.ToString("yyMMddHHmmss"), 12);
        }
        /// <summary>
        /// Format time as hhmmss to bcd
        /// </summary>
        /// <param name="date"></param>
        /// <returns></returns>
        public static byte[] TimeToBcd(this DateTime date)
        {
            // Three bytes (hour, minute, second) in 24-hour form, the layout Bcd2Time reads.
            return AscToBcd(date.ToString("HHmmss"), 6);
        }
        #endregion

        #region ByteArray&StringConvertions

        public static void ResizeArray(ref byte[] sa, int newSize)
        {
            // Allocates a zeroed array of newSize, copies the overlapping prefix and replaces the
            // caller's reference. Growing leaves zero bytes at the end; shrinking drops the tail.
            byte[] newArray = new byte[newSize];
            int iLen = Math.Min(sa.Length, newSize);
            if (iLen > 0)
            {
                Buffer.BlockCopy(sa, 0, newArray, 0, iLen);
            }
            sa = newArray;
        }

        public static string ByteToHexStr(byte[] data, int startIndex, int length)
        {
            string hex = "";
            for (int i = 0; i < length; i++)
            {
                // Two upper-case hex digits per byte, so {0x0A, 0xFF} gives "0AFF". A length of
                // zero gives an empty string.
                hex += string.Format("{0:x2}", data[startIndex + i]).ToUpper();
            }
            return hex;
        }

        public static string ByteToHexStr(byte[] data, int startIndex)
        {
            return ByteToHexStr(data, startIndex, data.Length - startIndex);
        }

        public static string ByteToHexStr(byte[] data)
        {
            return ByteToHexStr(data, 0, data.Length);
        }

        public static byte[] HexStrToByte(this string hexString)
        {

            // Each pair of characters is parsed in base 16, in either case. An odd final character
            // is ignored, because the array size rounds down.
            byte[] returnBytes = new byte[hexString.Length / 2];
            for (int i = 0; i < returnBytes.Length; i++)
            {
                returnBytes[i] = Convert.ToByte(hexString.Substring(i * 2, 2), 16);
            }
            return returnBytes;
        }

        #endregion

        /// <summary>
        /// Compares each element in first array with second array.
        /// </summary>
        /// <param name="arr1"></param>
        /// <param name="arr2"></param>
        /// <param name="compareLen"></param>
        /// <returns></returns>
        public static bool Compare(byte[] arr1, byte[] arr2, int compareLen)
        {
            // Returns true only when both arrays are non-null, each holds at least compareLen
            // bytes, and the first compareLen bytes match. A compareLen of zero with two non-null
            // arrays returns true.
            if (arr1 != null && arr2 != null && arr1.Length >= compareLen && arr2.Length >= compareLen)
            {
                for (int i = 0; i < compareLen; i++)
                {
                    if (arr1[i] != arr2[i])
                        return false;
                }
                return true;
            }
            return false;
        }


    }


    #endregion
}
