/*
 * Encodes and decodes the fields of a tag-length-value message format. Numbers, dates and times
 * are packed BCD with two decimal digits per byte, tags are minimal big-endian integers, and
 * lengths are one byte or a 0x81/0x82 prefix. Builders such as GetNumberInTLV join HexToByteArray
 * for the tag, AddLength for the length and a BCD or text converter for the value. Parsers such as
 * GetTag, GetLength and GetString read a buffer and return the next offset through an out
 * parameter, so calls can be chained. The only shared state is a static code page 1254 encoding,
 * and the other classes hold tag numbers and field byte counts.
 */
using System;
using System.Collections.Generic;
using System.Text;

namespace IntegrationCore
{
    /// <summary>
    /// Holds only static helpers and constants; no instance state is kept, so every method works
    /// purely on its arguments apart from the shared text encoding.
    /// </summary>
    internal class UtilGMP
    {
        /// <summary>
        /// Packs the date and time field by field through ConvertIntToBCD. With longYear false the
        /// year goes into one byte, so only its last two digits survive (2024 gives 0x24); with
        /// longYear true it takes two bytes (0x20 0x24). The result is 5 or 6 bytes for a short
        /// year and 6 or 7 for a long one, depending on addSecond.
        /// </summary>
        internal static byte[] GetDateTimeInBCD(DateTime dtToConvert, bool longYear, bool addSecond)
        {
            List<byte> data = new List<byte>();

            if (longYear)
            {
                data.AddRange(ConvertIntToBCD(dtToConvert.Date.Year, 2));
            }
            else
            {
                data.AddRange(ConvertIntToBCD(dtToConvert.Date.Year, 1));
            }

            data.AddRange(ConvertIntToBCD(dtToConvert.Date.Month, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Date.Day, 1));

            data.AddRange(ConvertIntToBCD(dtToConvert.Hour, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Minute, 1));
            if (addSecond)
            {
                data.AddRange(ConvertIntToBCD(dtToConvert.Second, 1));
            }

            return data.ToArray();
        }


        /// <summary>
        /// Emits two complete TLV items back to back, date first and then time, each with a fixed
        /// length byte of 3. For example, dateTag 0xdf8209 on 15 March 2024 gives DF 82 09 03 24 03
        /// 15, and a time of 13:05:09 follows as the time tag, 03, 13 05 09.
        /// </summary>
        internal static byte[] GetDateTimeInTLV(DateTime dtToConvert, int dateTag, int timeTag)
        { 
            List<byte> data = new List<byte>();

            data.AddRange(HexToByteArray(dateTag));
            data.Add(0x03);
            // A one-byte BCD year keeps only the last two digits, which GetDateFromBcd restores by
            // adding 2000.
            data.AddRange(ConvertIntToBCD(dtToConvert.Date.Year, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Date.Month, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Date.Day, 1));

            data.AddRange(HexToByteArray(timeTag));
            data.Add(0x03);
            data.AddRange(ConvertIntToBCD(dtToConvert.Hour, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Minute, 1));
            data.AddRange(ConvertIntToBCD(dtToConvert.Second, 1));

            return data.ToArray();
        }

        #region BCD->ASCII functions
        /// <summary>
        /// Reads three one-byte BCD values as YY MM DD starting at index and leaves outIndex three
        /// bytes further on. Bytes 0x24 0x03 0x15 give 15 March 2024. An impossible month or day
        /// makes the DateTime constructor throw ArgumentOutOfRangeException.
        /// </summary>
        internal static DateTime GetDateFromBcd(byte[] blockData, int index, out int outIndex)
        {
            outIndex = index;
            // The post-increment reads the current byte and then advances, so each of the three
            // reads consumes exactly one byte.
            int year = ConvertBcdToInt(blockData, outIndex++, 1) + 2000;
            int month = ConvertBcdToInt(blockData, outIndex++, 1);
            int day = ConvertBcdToInt(blockData, outIndex++, 1);

            return new DateTime(year, month, day);
        }


        /// <summary>
        /// Reads hh mm ss as three BCD bytes and adds them to dtToAdd instead of setting them.
        /// Passing a midnight date, such as the result of GetDateFromBcd, yields exactly that time;
        /// a date that already has a time gets these values added to it. outIndex ends three bytes
        /// past index.
        /// </summary>
        internal static DateTime AddTimeFromBcd(byte[] blockData, int index, out int outIndex, DateTime dtToAdd)
        {
            outIndex = index;
            int hour = ConvertBcdToInt(blockData, outIndex++, 1);
            int minute = ConvertBcdToInt(blockData, outIndex++, 1);
            int second = ConvertBcdToInt(blockData, outIndex++, 1);
            // The Add calls return new values because DateTime is immutable, so each result must
            // be reassigned; a byte such as 0x75 for minutes rolls over into the next hour.
            dtToAdd = dtToAdd.AddHours(hour);
            dtToAdd = dtToAdd.AddMinutes(minute);
            dtToAdd = dtToAdd.AddSeconds(second);

            return dtToAdd;
        }


        #endregion

        #region Binary functions

        // Tag or Data length add ( 2 byte max, Ex. FFFE )
        internal static byte[] AddLength(int len)
        {
            // Chooses the same length form that GetLength reads back. From 0 to 127 the value
            // itself is a single byte (5 gives 05). From 128 to 255 it is 0x81 plus one byte (200
            // gives 81 C8). Above 255 it is 0x82 plus the big-endian bytes (300 gives 82 01 2C).
            List<byte> retVal = new List<byte>();

            if (len > 255)
            {
                retVal.Add(0x82);
            }
            else if (len > 127)
            {
                retVal.Add(0x81);
            }

            // HexToByteArray produces two bytes for values from 256 to 65535, which matches the
            // two bytes GetLength reads after 0x82; a zero length still yields one 00 byte.
            retVal.AddRange(HexToByteArray(len));

            return retVal.ToArray();
        }

        
        // int to big-endian byte array ( Ex. 65535 -> FF FF )
        internal static byte[] HexToByteArray(int hexNum)
        {
            // Divides by 256 repeatedly and inserts each remainder at the front, so the most
            // significant byte ends up first. Because of the do-while loop, zero yields a single
            // 00 byte rather than an empty array. Tag constants are written this way, for example
            // 0xdf8204 gives DF 82 04.
            List<byte> retVal = new List<byte>();

            do
            {
                retVal.Insert(0, (byte)(hexNum % 256));

                hexNum /= 256;
            }
            while (hexNum != 0);

            return retVal.ToArray();
        }


        // Big-endian byte array to int ( Ex. FF FF -> 65535 )
        internal static int ByteArrayToHex(byte[] bytesArray, int offset, int len)
        {
            // Folds len bytes from offset into one value by multiplying by 256 before each
            // addition, so 01 2C gives 300. Four bytes whose first byte is 0x80 or more don't fit
            // in an int.
            int retVal = 0;

            for (int i = 0; i < len; i++)
            {
                retVal = retVal * 256 + bytesArray[i + offset];
            }

            return retVal;

        }


        // Get Tag number from byte array ( 3 byte max, Ex. FFFFFF)
        internal static int GetTag(byte[] bytesArray, int offset, out int outOffset)
        {
            // Reads one to three tag bytes. After each byte it stops once that byte is below 0x7F;
            // otherwise it continues up to three bytes. DF 82 04 gives 0xDF8204 with outOffset
            // advanced by 3. DF 02 stops at 02 and gives 0xDF02, advanced by 2. A byte equal to
            // 0x7F does not stop the loop.
            int retVal = 0;
            outOffset = offset;

            for (int i = 0; i < 3; i++)
            {
                // Adding retVal * 255 to retVal is the same as multiplying by 256, so each byte
                // shifts the earlier ones up by one byte position.
                retVal += retVal * 255 + bytesArray[i + offset];
                outOffset++;

                if (bytesArray[i + offset] < 0x7F)
                {
                    break;
                }
            }

            return retVal;
        }


        // Get numeric from BCD number
        internal static int ConvertBcdToInt(byte[] bytesBCD, int offset, int len)
        {
            // Each byte contributes two decimal digits, the high nibble times 10 plus the low
            // nibble, and the running value is scaled by 100. For example, 0x12 0x34 gives 12 and
            // then 1234. Up to four bytes, meaning eight digits, always fit in an int.
            int retVal = 0;

            for (int i = 0; i < len; i++)
            {
                int hStr = bytesBCD[i + offset];

                hStr = (hStr / 16 * 10) + (hStr % 16);

                retVal = retVal * 100 + hStr;
            }

            return retVal;
        }


        // Get numeric from BCD number
        internal static UInt64 ConvertBcdToLong(byte[] bytesBCD, int offset, int len)
        {
            // Uses the same digit-pair folding as ConvertBcdToInt but accumulates in an unsigned
            // 64-bit value, so up to nine bytes (18 digits) always fit.
            UInt64 retVal = 0;

            for (int i = 0; i < len; i++)
            {
                int hStr = bytesBCD[i + offset];

                hStr = (hStr / 16 * 10) + (hStr % 16);

                retVal = retVal * 100 + (uint)hStr;
            }

            return retVal;
        }


        #region Decimal functions
        // Get decimal from BCD number
        internal static decimal ConvertBcdToDecimal(byte[] data, int index, int len, int decCount)
        {
            // Builds the whole BCD number as an integer and then divides by 10 raised to decCount
            // to place the decimal point. For example, 00 12 34 56 with decCount 2 gives 123456 /
            // 100 = 1234.56. The power is cast to int, so decCount must stay at 9 or below.
            decimal retVal = new decimal(0);

            for (int i = 0; i < len; i++)
            {
                int hStr = data[i + index];

                hStr = (hStr / 16 * 10) + (hStr % 16);

                retVal = retVal * new decimal(100) + hStr;
            }

            retVal /= (int)Math.Pow(10, decCount);

            return retVal;
        }
        #endregion

        // Get string from BCD number
        internal static string ConvertBcdToString(byte[] bytesBCD, int offset, int len)
        {
            // Formats each byte as two digits, so leading zeros are kept; 0x00 0x12 gives "0012",
            // not "12".
            string retVal = "";

            for (int i = 0; i < len; i++)
            {
                int hStr = bytesBCD[i + offset];

                hStr = (hStr / 16 * 10) + (hStr % 16);

                retVal += string.Format("{0:D2}", hStr);
            }

            return retVal;
        }

        // Get string from ASCII number
        internal static string ByteArrayToString(byte[] bytesArray, int offset, int len)
        {
            // Copies len bytes from offset and decodes them as ASCII, which turns any byte above
            // 0x7F into '?'. Reading past the end of the array throws IndexOutOfRangeException.
            List<byte> hBytes = new List<byte>();

            for (int i = 0; i < len; i++)
            {
                hBytes.Add(bytesArray[i + offset]);
            }

            return Encoding.ASCII.GetString(hBytes.ToArray());
        }

        /// <summary>
        /// Expects index to point at a length field whose tag has already been read. It reads the
        /// length through GetLength, then decodes that many bytes with the given encoding, and
        /// leaves outIndex just past the value. For example, 05 48 45 4C 4C 4F decodes to "HELLO"
        /// with outIndex advanced by 6.
        /// </summary>
        internal static string GetString(byte[] bytesArray, int index, out int outIndex, Encoding encoding)
        {
            outIndex = index;
            // Passing outIndex both as the offset and as the out target is valid, because the
            // offset argument is copied before GetLength assigns its out parameter.
            int length = GetLength(bytesArray, outIndex, out outIndex);
            List<byte> data = new List<byte>();

            for (int i = 0; i < length; i++)
            {
                data.Add(bytesArray[outIndex]);
                outIndex++;
            }

            return encoding.GetString(data.ToArray());
        }

        // Get byte array with length from byte array
        internal static byte[] GetBytesFromOffset(byte[] bytesArray, int offset, int len)
        {
            // Returns a new array holding len bytes starting at offset; a range running past the
            // source throws IndexOutOfRangeException.
            List<byte> lstBytes = new List<byte>();

            for (int i = 0; i < len; i++)
            {
                lstBytes.Add(bytesArray[i + offset]);
            }

            return lstBytes.ToArray();
        }


        // Calculate LRC from byte array
        internal static byte CalculateLRC(List<byte> reqPacket)
        {
            // Computes the LRC as the XOR of every byte, so order does not matter and an empty
            // list gives 0. For example, 01 02 03 gives 01^02 = 03 and then 03^03 = 00.
            byte retVal = 0;

            for (int i = 0; i < reqPacket.Count; i++)
            {
                retVal ^= reqPacket[i];
            }

            return retVal;
        }


        // Convert int to BCD
        internal static byte[] ConvertIntToBCD(int value, int bcdLen)
        {
            // Always returns exactly bcdLen bytes, or one byte when bcdLen is 0 or less because of
            // the do-while loop. Short values are zero-filled on the left: 7 with bcdLen 2 gives
            // 00 07. Digits beyond 2 * bcdLen are dropped: 12345 with bcdLen 2 gives 23 45. A
            // negative value is reinterpreted as a uint before packing.
            List<byte> retVal = new List<byte>();
            uint numVal = (uint)value;
            int digCnt = 0;

            do
            {
                uint lowVal = numVal % 100;
                // Turns a two-digit value into one packed byte by putting the tens digit in the
                // high nibble and the units digit in the low nibble, so 45 becomes 0x45.
                lowVal = (lowVal / 10) * 16 + (lowVal % 10);

                retVal.Insert(0, (byte)lowVal);
                numVal = numVal / 100;

                digCnt++;
            } while (digCnt < bcdLen);

            return retVal.ToArray();
        }


        // Convert long to BCD
        internal static byte[] ConvertLongToBCD(long value, int bcdLen)
        {
            // Follows the same fixed-length packing as ConvertIntToBCD with a 64-bit value, so
            // longer BCD fields such as 12-digit numbers can be produced.
            List<byte> retVal = new List<byte>();
            UInt64 numVal = (UInt64)value;
            int digCnt = 0;

            do
            {
                uint lowVal = (uint)(numVal % 100);
                lowVal = (lowVal / 10) * 16 + (lowVal % 10);

                retVal.Insert(0, (byte)lowVal);
                numVal = numVal / 100;

                digCnt++;
            } while (digCnt < bcdLen);

            return retVal.ToArray();
        }


        #region Decimal functions

        // Convert decimal to BCD
        internal static byte[] ConvertDecimalToBCD(decimal value, int decimalCnt, int bcdLen)
        {
            // Scales the value by 10 raised to decimalCnt and truncates it to a whole number. For
            // example, 12.345 with 2 decimals becomes 1234. The loop stops as soon as no digits
            // remain, and the bytes are then zero-filled on the left up to bcdLen. So 12.34 with 2
            // decimals and bcdLen 6 gives 00 00 00 00 12 34.
            List<byte> retVal = new List<byte>();
            // The conversion from decimal to uint throws OverflowException when the scaled value
            // is negative beyond -1 or larger than uint.MaxValue.
            uint numVal = (uint)(value * (int)(Math.Pow(10, decimalCnt)));
            int digCnt = 0;

            do
            {
                uint lowVal = numVal % 100;
                lowVal = (lowVal / 10) * 16 + (lowVal % 10);

                retVal.Insert(0, (byte)lowVal);
                numVal = numVal / 100;

                // This early exit is why the padding step below is needed; a zero value produces
                // one 00 byte here and is then padded.
                if (numVal == 0) break;

                digCnt++;
            } while (digCnt < bcdLen);

            // Padding happens only when the loop ended early; when the loop hit bcdLen, any higher
            // digits have already been dropped.
            if (retVal.Count < bcdLen)
            {
                digCnt = retVal.Count;

                for (; digCnt < bcdLen; digCnt++)
                {
                    retVal.Insert(0, 0x00);
                }
            }

            return retVal.ToArray();
        }
        #endregion

        // Get data length for TLV format
        internal static int GetLength(byte[] msgBytes, int offset, out int outIndex)
        {
            // Reverses AddLength. 0x81 means the length is in the next byte (81 C8 gives 200,
            // offset plus 2). 0x82 means the length is in the next two bytes big-endian (82 01 2C
            // gives 300, offset plus 3). Any other first byte, including 0x80 and 0x83 and above,
            // is taken as the length itself, with offset plus 1.
            int retVal = 0;
            outIndex = offset;

            switch (msgBytes[offset])
            {
                case 0x81:
                    retVal = msgBytes[outIndex + 1];
                    outIndex = outIndex + 2;
                    break;

                case 0x82:
                    retVal = msgBytes[outIndex + 1] * 256 + msgBytes[outIndex + 2];
                    outIndex = outIndex + 3;
                    break;

                default:
                    retVal = msgBytes[outIndex];
                    outIndex = outIndex + 1;
                    break;
            }

            return retVal;
        }
        #endregion

        #region Convert functions
        /// <summary>
        /// Decodes the whole array as ASCII and parses its first len characters as a decimal
        /// number, so "00123" with len 5 gives 123. A non-digit throws FormatException, and a len
        /// longer than the array throws ArgumentOutOfRangeException.
        /// </summary>
        internal static UInt64 ByteStringToNumber(byte[] arr, int len)
        {
            string hStr = Encoding.ASCII.GetString(arr).Substring(0, len);
            return Convert.ToUInt64(hStr);
        }


        /// <summary>
        /// Writes two uppercase hex digits per byte with no separator, so 0A FF gives "0AFF" and an
        /// empty list gives "".
        /// </summary>
        internal static string BytesToHexString(List<byte> bytesArr)
        {
            string hStr = "";

            for (int i = 0; i < bytesArr.Count; i++)
            {
                hStr += string.Format("{0:X2}", bytesArr[i]);
            }

            return hStr ?? "";
        }


        /// <summary>
        /// Parses the string two characters at a time as hex; an odd trailing character is ignored
        /// ("A1B" gives A1), and a non-hex pair throws FormatException.
        /// </summary>
        internal static List<byte> HexStringToBytes(string strBytes)
        {
            List<byte> retVal = new List<byte>();

            int lenHex = strBytes.Length / 2;

            for (int i = 0; i < lenHex; i++)
            {
                string hStr = strBytes.Substring(i * 2, 2);
                retVal.Add(Convert.ToByte(hStr, 16));
            }

            return retVal;
        }


        /// <summary>
        /// Builds the same date bytes as GetDateTimeInBCD but returns a list. The explicit Year %
        /// 100 produces the same single byte that one-byte ConvertIntToBCD would keep, which gives
        /// 3 bytes for a short year and 4 for a long one.
        /// </summary>
        internal static List<byte> DateToBCD(DateTime date, bool longYear)
        {
            List<byte> hData = new List<byte>();

            if (longYear)
            {
                hData.AddRange(ConvertIntToBCD(date.Year, 2));
            }
            else
            {
                hData.AddRange(ConvertIntToBCD((date.Year % 100), 1));
            }

            hData.AddRange(ConvertIntToBCD(date.Month, 1));

            hData.AddRange(ConvertIntToBCD(date.Day, 1));

            return hData;
        }


        /// <summary>
        /// Gives 2 bytes (hh mm) or 3 bytes (hh mm ss) of BCD, depending on includeSeconds.
        /// </summary>
        internal static List<byte> TimeToBCD(DateTime date, bool includeSeconds)
        {
            List<byte> hData = new List<byte>();

            hData.AddRange(ConvertIntToBCD(date.Hour, 1));

            hData.AddRange(ConvertIntToBCD(date.Minute, 1));

            if (includeSeconds)
            {
                hData.AddRange(ConvertIntToBCD(date.Second, 1));
            }

            return hData;
        }


        // Convert decimal digit string to BCD with length
        internal static byte[] StringToBcd(string strValue, int len)
        {
            // Reads the first 2 * len characters as decimal pairs and packs each pair into one BCD
            // byte, so "123456" with len 3 gives 12 34 56. Characters beyond 2 * len are ignored,
            // and a pair that is not a number throws FormatException.
            if (strValue.Length < (2 * len))
            {
                throw new Exception("Invalid string value (strValue) for given length (len)");
            }

            List<byte> retVal = new List<byte>();

            for (int i = 0; i < len; i++)
            {
                int val = Convert.ToInt32(strValue.Substring(0 + 2 * i, 2));
                retVal.AddRange(ConvertIntToBCD(val, 1));
            }

            return retVal.ToArray();
        }
        #endregion

        #region TLV Create
        /// <summary>
        /// Uses len both as the declared length and as the BCD byte count, so the length field
        /// always matches the value bytes. For example, tag 0xdfe003 with len 2 and val 5 gives DF
        /// E0 03 02 00 05.
        /// </summary>
        internal static List<byte> GetNumberInTLV(int tag, int len, int val)
        {
            List<byte> retVal = new List<byte>();

            retVal.AddRange(HexToByteArray(tag));
            retVal.AddRange(AddLength(len));
            byte[] nData = ConvertIntToBCD(val, len);
            retVal.AddRange(nData);

            return retVal;
        }


        /// <summary>
        /// Declares len as the length but appends the whole encoded string, so the two agree only
        /// when the string has exactly len characters; code page 1254 uses one byte per character.
        /// AdjustText can size the string to len first.
        /// </summary>
        internal static List<byte> GetTextInTLV(int tag, int len, string strVal)
        {
            List<byte> retVal = new List<byte>();

            retVal.AddRange(HexToByteArray(tag));
            retVal.AddRange(AddLength(len));
            retVal.AddRange(defaultEncoding.GetBytes(strVal));

            return retVal;
        }


        /// <summary>
        /// Takes the length from the data itself, so the length field always matches. Passing an
        /// already built TLV list as data nests it inside a group tag.
        /// </summary>
        internal static List<byte> GetDataInTLV(int tag, List<byte> data)
        {
            List<byte> retVal = new List<byte>();

            retVal.AddRange(HexToByteArray(tag));
            retVal.AddRange(AddLength(data.Count));
            retVal.AddRange(data);

            return retVal;
        }


        /// <summary>
        /// Performs the same construction as the list overload, for array input.
        /// </summary>
        internal static List<byte> GetDataInTLV(int tag, byte[] data)
        {
            List<byte> retVal = new List<byte>();

            retVal.AddRange(HexToByteArray(tag));
            retVal.AddRange(AddLength(data.Length));
            retVal.AddRange(data);

            return retVal;
        }
        #endregion


        #region Debug functions
        /// <summary>
        /// Renders bytes as "XX " groups and starts a new line once the text reaches byteInLine * 2
        /// characters. Each byte adds three characters, so a line holds about two thirds of
        /// byteInLine bytes; with byteInLine 16 the threshold is 32, and each line holds 11 bytes.
        /// Any leftover bytes form a final shorter line.
        /// </summary>
        internal static List<string> DebugMessage(List<byte> resPacket, int byteInLine)
        {
            List<string> retVal = new List<string>();

            string strPrint = "";

            foreach (var s in resPacket)
            {
                strPrint += string.Format("{0:X2}", s) + " ";
                if (strPrint.Length >= (byteInLine * 2))
                {
                    retVal.Add(strPrint);
                    strPrint = "";
                }
            }

            if (strPrint.Length > 0)
            {
                retVal.Add(strPrint);
            }

            return retVal;
        }


        /// <summary>
        /// Returns a string of exactly length characters, padding with NUL characters ("ABC" to 5
        /// gives "ABC\0\0") or cutting off the end. A null strVal throws NullReferenceException.
        /// </summary>
        internal static string AdjustText(string strVal, int length)
        {
            if (strVal.Length < length)
            {
                strVal = strVal.PadRight(length, '\u0000');
            }

            if (strVal.Length > length)
            {
                strVal = strVal.Substring(0, length);
            }

            return strVal;
        }
        #endregion

        internal const int EXTENDED_PLU_WEIGHABLE = 250;
        internal const int EXTENDED_PLU_COUNTABLE = 251;
        internal const int EXTENDED_PLU_WEIGHABLE_BRCD = 252;
        internal const int EXTENDED_PLU_COUNTABLE_BRCD = 253;
        /// <summary>
        /// Code page 1254 is a single-byte encoding; GetTextInTLV writes text with it, and the
        /// DefaultEncoding property exposes it.
        /// </summary>
        private static Encoding defaultEncoding = Encoding.GetEncoding(1254);
        internal static Encoding DefaultEncoding
        {
            get { return defaultEncoding; }
        }
    }

    #region Class def.
    /// <summary>
    /// Each constant is a three-byte message tag FF 8A xx. GetTag reads all three bytes because
    /// 0xFF and 0x8A are both 0x7F or more. Each constant here has a partner in RspMsgFromFCR with
    /// the same last byte.
    /// </summary>
    class ReqMsgToFCR
    {
        internal const int REQ_DOWNLOAD_SETTINGS = 0xff8a02;
        internal const int REQ_TRANSACTION_FILE = 0xff8a03;
        internal const int REQ_FISCAL_REFERENCE = 0xff8a05;
        internal const int REQ_SALE = 0xff8a06;
        internal const int REQ_Z_DATA = 0xff8a08;
        internal const int REQ_UPLOAD_SETTINGS = 0xff8a09;
        internal const int REQ_DOWNLOAD_PLU_FILE = 0xff8a0a;
        internal const int REQ_FAST_OPERATION = 0xff8a0c;
        internal const int REQ_PRINT_SLIP = 0xff8a0d;
        internal const int REQ_REMOVE_SETTINGS = 0xff8a0e;
        internal const int REQ_PROG_BITMAP_LOGO = 0xff8a0f;
        internal const int REQ_BANK_OPTIONS = 0xff8a11;
        internal const int REQ_RETURN_RECEIPT = 0xff8a12;
        internal const int REQ_CARD_INFO = 0xff8a13;
        internal const int REQ_ERU_COPY = 0xff8a14;
        internal const int REQ_EXTERNAL_PRN_SETTING = 0xff8a15;
        internal const int REQ_SET_Z_REPORT_TIME = 0xff8a16;
        internal const int REQ_UPLOAD_DEVICE_LOG = 0xff8a17;
        internal const int REQ_FM_COPY = 0xff8a18;
        internal const int REQ_CINEMA_TICKET_REPORT = 0xff8a41;
        internal const int REQ_TRANSPARENT = 0xff8a52;
        internal const int REQ_SEPARATEDSALE = 0xff8a53;
        internal const int REQ_BULKDATA = 0xff8a62;
    }

    /// <summary>
    /// These are response message tags of the form FF 8E xx, each sharing its last byte with the
    /// matching ReqMsgToFCR constant.
    /// </summary>
    class RspMsgFromFCR
    {
        internal const int RSP_DOWNLOAD_SETTINGS = 0xff8e02;
        internal const int RSP_TRANSACTION_FILE = 0xff8e03;
        internal const int RSP_FISCAL_REFERENCE = 0xff8e05;
        internal const int RSP_SALE = 0xff8e06;
        internal const int RSP_Z_DATA = 0xff8e08;
        internal const int RSP_UPLOAD_SETTINGS = 0xff8e09;
        internal const int RSP_DOWNLOAD_PRG_FILE = 0xff8e0a;
        internal const int RSP_FAST_OPERATION = 0xff8e0c;
        internal const int RSP_PRINT_SLIP = 0xff8e0d;
        internal const int RSP_REMOVE_SETTINGS = 0xff8e0e;
        internal const int RSP_PROG_BITMAP_LOGO = 0xff8e0f;
        internal const int RSP_BANK_OPTIONS = 0xff8e11;
        internal const int RSP_RETURN_RECEIPT = 0xff8e12;
        internal const int RSP_CARD_INFO = 0xff8e13;
        internal const int RSP_ERU_COPY = 0xff8e14;
        internal const int RSP_EXT_PRN_SETTINGS = 0xff8e15;
        internal const int RSP_SET_Z_TIME = 0xff8e16;
        internal const int RSP_UPLOAD_DEVICE_LOG = 0xff8e17;
        internal const int RSP_FM_REPORT = 0xff8e18;
        internal const int RSP_CINEMA_TICKET_REPORT = 0xff8e41;
        internal const int RSP_TRANSPARENT = 0xff8e52;
        internal const int RSP_SEPARATEDSALE = 0xff8e53;
        internal const int RSP_BULKDATA = 0xff8e62;
    }

    /// <summary>
    /// Each value is a field size in bytes. LEN_DATE 3 and LEN_LONGDATE 4 match DateToBCD with a
    /// short and a long year, and LEN_TIME 3 and LEN_TIMESHORT 2 match TimeToBCD with and without
    /// seconds. LEN_DATETIME 5 and LEN_FULLDATETIME 7 match the shortest and longest output of
    /// GetDateTimeInBCD.
    /// </summary>
    class GMPConstants
    {
        // Format constant
        internal const int LEN_TPDU = 5,
                            LEN_MSG_TAG = 3,
                            LEN_DATA_TAG = 3,
                            LEN_GRUP_TAG = 2,
                            LEN_SERIAL = 12,
                            LEN_SEQUENCE = 3,
                            LEN_DATE = 3,
                            LEN_LONGDATE = 4,
                            LEN_TIME = 3,
                            LEN_TIMESHORT = 2,
                            LEN_RESP_CODE = 2,
                            LEN_TERMID = 8,
                            LEN_MERCHID = 16,
                            LEN_TAXNO = 6,
                            LEN_DATETIME = 5,
                            LEN_FULLDATETIME = 7,
                            LEN_LOADDATE = 5,
                            LEN_PSTNINFO = 6;

        // Crypto constants
        internal const int LEN_TRMK = 32,
                            LEN_TRAK = 32,
                            LEN_TREK = 32,
                            LEN_ENC_TRMK = 256,
                            LEN_ENC_FISC = 256,
                            LEN_SIGN_TRMK_FISC = 256,
                            LEN_SIGN_TRAK_TREK = 256;

        // Network constants
        internal const int LEN_IP = 6,
                            LEN_PORT = 3,
                            LEN_PHONE = 5;

        internal const int LEN_EXTDEV_VENDORNAME = 20,
                                LEN_EXTDEV_MODEL = 20,
                                LEN_EXTDEV_SERIAL = 16;
    }

    /// <summary>
    /// Each group tag has a second byte below 0x7F, so GetTag stops after two bytes, matching
    /// LEN_GRUP_TAG 2.
    /// </summary>
    class GroupTag
    {
        internal const int DG_TRANSACTION = 0xdf02,
                             DG_SPECIAL_DATA = 0xdf40,
                             DG_EXTERNALDATA = 0xdf41,
                             DG_SECURE_DATA = 0xdf42;
    }

    /// <summary>
    /// The second byte 0x82 is at least 0x7F and every third byte is below it, so GetTag reads
    /// exactly three bytes for each of these tags.
    /// </summary>
    class TransactDataTag
    {
        internal const int TAG_SERIAL = 0xdf8204,
                             TAG_SEQUENCE = 0xdf8208,
                             TAG_OP_DATE = 0xdf8209,
                             TAG_OP_TIME = 0xdf820a,
                             TAG_UTN = 0xdf820b,
                             TAG_RESP_CODE = 0xdf820d,
                             TAG_ERRORCODE = 0xdf820e,
                             TAG_SYSDATE = 0xdf8210,
                             TAG_SYSTIME = 0xdf8211;
    }

    /// <summary>
    /// Like TransactDataTag, every tag here has a second byte 0xE0 and a third byte below 0x7F, so
    /// GetTag reads three bytes. TAG_ZNUMBER has the same value as TransactDataTag.TAG_UTN.
    /// </summary>
    class CrTag
    {
        internal const int TAG_ZNUMBER = 0xdf820b;
        internal const int TAG_MERCHANT_CODE = 0xdfe001;
        internal const int TAG_TERMINAL_CODE = 0xdfe002;
        internal const int TAG_CASHIER_CODE = 0xdfe003;
        internal const int TAG_PRODUCT_VERSION = 0xdfe004;
        internal const int TAG_SECTION_VERSION = 0xdfe005;
        internal const int TAG_VATGRUP_VERSION = 0xdfe006;
        internal const int TAG_FISCALREF_BLOCK = 0xdfe007;
        internal const int TAG_SALEREF_NUMBER = 0xdfe008;
        internal const int TAG_BLOCK_COUNT = 0xdfe019;
        internal const int TAG_BLOCK_NR = 0xdfe01a;
        internal const int TAG_PRODUCT_BLOCK = 0xdfe01b;
        internal const int TAG_SECTION_BLOCK = 0xdfe01d;
        internal const int TAG_VATGRP_BLOCK = 0xdfe01f;
        internal const int TAG_FOOD_APP_LIST = 0xdfe020;
        internal const int TAG_BANK_OP_TYPE = 0xdfe021;
        internal const int TAG_BANK_STAN_NO = 0xdfe022;
        internal const int TAG_BANK_BATCH_NO = 0xdfe023;
        internal const int TAG_BANK_ACQ_ID = 0xdfe024;
        internal const int TAG_BANK_REF_NO = 0xdfe025;
        internal const int TAG_BANK_LIST = 0xdfe026;
        internal const int TAG_BANK_AMOUNT = 0xdfe027;
        internal const int TAG_BANK_VAT = 0xdfe028;
        internal const int TAG_RETURN_RCPT_BLOCK = 0xdfe029;
        internal const int TAG_SALE_BLOCK = 0xdfe02a;
        internal const int TAG_CUSTOM_MESSAGE = 0xdfe02b;
        internal const int TAG_OLD_INVOICE_BLOCK = 0xdfe02c;
        internal const int TAG_SERVICE_BLOCK = 0xdfe02d;
        internal const int TAG_SALE_PARAMETERS = 0xdfe02e;
        internal const int TAG_SALERSLT_CR_STATUS = 0xdfe02f;
        internal const int TAG_ADVANCE_SALE = 0xdfe031;
        internal const int TAG_BANK_UNIQUE_ID = 0xdfe033;
        internal const int TAG_BANK_REFUND_TYPE = 0xdfe034;
        internal const int TAG_ZDETAIL_BLOCK = 0xdfe03a;
        internal const int TAG_WAITING_ZCOUNT = 0xdfe03b;
        internal const int TAG_DEVICE_INFO_BLK = 0xdfe03c;
        internal const int TAG_EXTENDED_Z_BLOCK = 0xdfe03d;
        internal const int TAG_ZDET_CASHIER_BLOCK = 0xdfe03e;
        internal const int TAG_BANKPAY_EXTENTION_BLOCK = 0xdfe040;
        internal const int TAG_BANKOP_RESPONSE_BLOCK = 0xdfe041;
        internal const int TAG_BANKRSP_CODE_DESC = 0xdfe042;
        internal const int TAG_BANKRSP_POINTS_BLOCK = 0xdfe043;
        internal const int TAG_SALE_VATGRP_BLOCK = 0xdfe044;
        internal const int TAG_RCPT_FOOTER_BLOCK = 0xdfe049;
        internal const int TAG_RCPT_HEADER_BLOCK = 0xdfe04a;
        internal const int TAG_CASHIER_BLOCK = 0xdfe04b;
        internal const int TAG_EXCHANGE_BLOCK = 0xdfe04c;
        internal const int TAG_OTHER_SETTING_BLOCK = 0xdfe04d;
        internal const int TAG_PROGRAM_SETTING_BLOCK = 0xdfe04f;
        internal const int TAG_LOCK_KEYS = 0xdfe04e;
        internal const int TAG_SEPARATED_DATA = 0xdfe050;
        internal const int TAG_SEPARATED_SUMMARY = 0xdfe051;
        internal const int TAG_SEPARATED_SALE_ERRORS = 0xdfe052;
        internal const int TAG_SEPARATED_PROMT = 0xdfe053;
        internal const int TAG_TOKEN_NR = 0xdfe054;
        internal const int TAG_FAST_OPERATION = 0xdfe05b;
        internal const int TAG_RAWDATA_BLOCK = 0xdfe05c;
        internal const int TAG_OTHER_PAY_BLOCK = 0xdfe05e;
        internal const int TAG_TAXFREE_BLOCK = 0xdfe060;
        internal const int TAG_ERU_COPY = 0xdfe061;
        internal const int TAG_EXTERNAL_PRN_SETTING = 0xdfe062;
        internal const int TAG_SET_Z_REPORT_TIME = 0xdfe063;
        internal const int TAG_CINEMA_REPORT_RANGE = 0xdfe064;
        internal const int TAG_FM_COPY = 0xdfe065;
    }

    /// <summary>
    /// Values are field sizes in bytes. For BCD fields each byte holds two digits, so LEN_AMOUNT 6
    /// carries 12 digits and LEN_BLOCK_NUMBER 2 carries up to 9999.
    /// </summary>
    class CrLength
    {
        internal const int LEN_PARAMETER = 2,
                            LEN_MERCHANT_CODE = 4,
                            LEN_TERMINAL_CODE = 4,
                            LEN_CASHIER_CODE = 2,
                            LEN_VERSION = 3,
                            LEN_REFERANS_NR = 3,
                            LEN_SERIAL = 11,
                            LEN_ZNO = 2,
                            LEN_ERUNO = 2,
                            LEN_DOC_NO = 3,
                            LEN_AMOUNT = 6,
                            LEN_TAG_BANK_VAT = 6,
                            LEN_EXCHANGE_CODE = 2,
                            LEN_CNT_BANK_PAYMENT = 1,
                            LEN_ACQUIRE_ID = 2,
                            LEN_BANK_OP_TYPE = 1,
                            LEN_INSTALLMENT = 1,
                            LEN_BANK_STAN_NO = 3,
                            LEN_BANK_BATCH_NO = 3,
                            LEN_BANK_ASC_REF_NO = 12,
                            LEN_BANK_AUTHCODE = 6,
                            LEN_BANK_ASC_UNIQUE_ID = 16,
                            LEN_BANK_REFUND_TYPE = 1,
                            LEN_CNT_TRNS_ITEMS = 1,
                            LEN_PLU_NO = 3,
                            LEN_SEC_NO = 1,
                            LEN_PLUNAME_SALE = 20,
                            LEN_UNDEF_PLU_SECTION = 1,
                            LEN_QUANTITY = 3,
                            LEN_BANK_NAME = 24,
                            LEN_PRD_DESC = 20,
                            LEN_PRD_DESC_EXTERNAL = 44,
                            LEN_CNT_ADJUSTMENT = 1,
                            LEN_ADJUSTMENT_TARGET = 1,
                            LEN_ADJUSTMENT_TYPE = 1,
                            LEN_CNT_EXCHANGE = 1,
                            LEN_EXCHANGE_INDEX = 1,
                            LEN_INVOICE_SERIAL_NR = 6,
                            LEN_INVOICE_SEQUENCE_NR = 13,
                            LEN_INVOICE_SSN = 6,
                            LEN_STR_SSN_VAT_NR = 11,
                            LEN_NAME_OR_SURNAME = 20,
                            LEN_TAXFREE_PASSENGER_ADDRESS = 40,
                            LEN_TAXFREE_PASSENGER_COUNTRY = 20,
                            LEN_TAXFREE_PASSPORT_NO = 20,
                            LEN_ADVANCE_SALE_TITLE = 20,
                            LEN_BLOCK_COUNT = 2,
                            LEN_BLOCK_NUMBER = 2,
                            LEN_BCD_BARCODE = 7,
                            LEN_PLUNAME_PRG = 11,
                            LEN_SECTIONNAME_PRG = 11,
                            LEN_SUB_CATEGORY = 2,
                            LEN_STOCK = 4,
                            LEN_VATGRP_NO = 1,
                            LEN_VATRATE = 2,
                            LEN_RCPT_HEAD_NO = 1,
                            LEN_RCPT_HEAD_TEXT = 24,
                            LEN_CASHIER_NO = 2,
                            LEN_CASHIER_NAME = 16,
                            LEN_CASHIER_PWD = 10,
                            LEN_EXCHANGE_NO = 1,
                            LEN_EXCHANGE_NAME = 6,
                            LEN_EXCHANGE_RATE = 6,
                            LEN_OTHERPAY_ID = 1,
                            LEN_OTHERPAY_NAME = 15,
                            BMP_BLOCK_SIZE = 1024;

        internal const int LEN_STR_MERCHANT_CODE = 15,
                            LEN_STR_TERMINAL_CODE = 8,
                            LEN_STR_PAN_HASH = 32,
                            MAXLEN_FREE_LINE = 48;


        internal const int LEN_BANKRSP_ACQUIRER_ID = 2,
                             LEN_BANKRSP_CODE_ASCII = 2,
                             LEN_BANKRSP_CODE_MSG = 100;

        internal const int LEN_BCD_SALE_ERROR_CODE = 2,
                             LEN_ASCII_SALE_ERROR_MESSAGE = 24;

        internal const int LEN_BCD_REQUEST_PROMT_TEXT = 1,
                             CNT_BCD_REQUEST_PROMT_ITEMS = 1;

        internal const int LEN_BCD_TOKEN_NR = 3;

        internal const int LEN_ERU_COPY_TYPE = 1,
                             LEN_ERUSEARCH_ZR = 2;

        internal const int LEN_FM_COPY_TYPE = 1,
                             LEN_FM_SEARCH_ZZ = 2;
    }
    #endregion

    /// <summary>
    /// Pairs a command number with XML text; a new instance starts with command 0 and an empty
    /// string, and neither setter checks its input.
    /// </summary>
    public class XmlRequest
    {
        private String strXml = "";
        private int command;

        public int Command
        {
            get { return command; }
            set { command = value; }
        }

        public string XmlContent
        {
            get { return strXml; }
            set { strXml = value; }
        }
    }
}
