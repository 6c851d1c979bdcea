/*
 * Supports building and reading packed byte buffers. ArrHelp keeps a byte cursor and a bit
 * position over one array, Bit shifts a one-byte mask, and MarshalUtil copies structs to and from
 * their unmanaged byte layout. In ArrHelp the whole-byte writers first step past a partly filled
 * byte, while the bit and nibble writers OR into the current byte and move the cursor on once it
 * is full.
 */
using System;
using System.Linq;
using System.Runtime.InteropServices;

namespace RalriVo.Utils
{
    class Bit
    {
        byte _BitValue;

        public Bit(byte value)
        {
            _BitValue = value;
        }

        public byte BitValue
        {
            get { return _BitValue; }
            set { _BitValue = value; }
        }

        /// <summary>
        /// The compound shift truncates to a byte, so a mask of 0x80 shifts to 0.
        /// </summary>
        internal byte Shift()
        {
            _BitValue <<= 1;
            return _BitValue;
        }

        /// <summary>
        /// Always advances the mask, but returns the shifted mask only when condition holds and 0
        /// otherwise.
        /// </summary>
        internal byte Shift(bool condition)
        {
            _BitValue <<= 1;
            return (byte)(condition ? _BitValue : 0);
        }
    }

    class ArrHelp
    {
        byte[] _Array;
        /// <summary>
        /// _Ix is the byte cursor shared by reads and writes; _BitIx counts the bits already placed
        /// in the byte at _Ix.
        /// </summary>
        int _Ix = 0;
        int _BitIx = 0;


        public ArrHelp(byte[] array)
        {
            _Array = array;
            _Ix = 0;
        }

        public ArrHelp(int arrLen)
        {
            _Array = new byte[arrLen];
            _Ix = 0;
        }

        public byte[] Data { get { return _Array; } }

        public int Offset { get { return _Ix; } }

        public void ResetOffset()
        {
            _Ix = 0;
            _BitIx = 0;
        }

        void IncOffset() { IncOffset(1); }

        void IncOffset(int size) { _Ix += size; }

        /// <summary>
        /// Steps to the next byte only when the current one is partly written, so whole-byte writes
        /// do not land on bits placed by CopyBit or CopyNibble.
        /// </summary>
        internal void IncOffsetIsRequire()
        {
            if (_BitIx > 0)
            {
                _BitIx = 0;
                IncOffset();
            }
        }

        public void Copy(byte data)
        {
            IncOffsetIsRequire();
            _Array[_Ix] = data;
            IncOffset();
        }

        /// <summary>
        /// The byte is ORed into the current slot, so the buffer must start zeroed. After 8 bits
        /// the cursor moves to the next byte.
        /// </summary>
        public void CopyBit(byte data)
        {
            _Array[_Ix] |= data;
            _BitIx++;
            if (_BitIx == 8)
            {
                _BitIx = 0;
                IncOffset();
            }
        }

        /// <summary>
        /// ORs data shifted by the current bit position, so the first nibble fills bits 0..3 and
        /// the second fills bits 4..7, after which the cursor moves on. Like CopyBit, this relies
        /// on the slot starting at zero.
        /// </summary>
        public void CopyNibble(byte data)
        {
            _Array[_Ix] |= (byte)(data << _BitIx);
            _BitIx += 4;
            if (_BitIx >= 7)
            {
                _BitIx = 0;
                IncOffset();
            }
        }

        public void Copy(byte[] data, int nLen)
        {
            IncOffsetIsRequire();
            // Advances by nLen even when data is shorter, leaving the rest of that span as it was.
            Array.Copy(data, 0, _Array, _Ix, Math.Min(nLen, data.Length));
            IncOffset(nLen);
        }

        public void Copy(byte[] data, int startIx, int nLen)
        {
            IncOffsetIsRequire();
            Array.Copy(data, startIx, _Array, _Ix, nLen);
            IncOffset(nLen);
        }

        public byte Get()
        {
            byte data = _Array[_Ix];
            IncOffset();
            return data;
        }

        /// <summary>
        /// Clamps nLen to the bytes that remain and returns null only when none are left. _BitIx is
        /// not consulted.
        /// </summary>
        public byte[] Get(int nLen)
        {
            if (nLen + _Ix > _Array.Length)
            {
                nLen = _Array.Length - _Ix;
                if (nLen == 0) return null;
            }
            byte[] data = new byte[nLen];
            Array.Copy(_Array, _Ix, data, 0, nLen);
            IncOffset(nLen);
            return data;
        }

        /// <summary>
        /// Reads the first byte of the array, whatever the cursor position.
        /// </summary>
        public int PackLen { get { return _Array[0]; } }
    }


    class MarshalUtil
    {
        /// <summary>
        /// Copies the unmanaged layout of the struct. Passing false to StructureToPtr skips freeing
        /// old contents, since a freshly allocated block holds none.
        /// </summary>
        internal static byte[] GetBytes<T>(T strct) where T : struct
        {
            int size = Marshal.SizeOf(strct);
            byte[] arr = new byte[size];
            IntPtr pStr = Marshal.AllocHGlobal(size);
            Marshal.StructureToPtr(strct, pStr, false);
            Marshal.Copy(pStr, arr, 0, size);
            Marshal.FreeHGlobal(pStr);
            return arr;
        }

        internal static T FromBytes<T>(byte[] arr, int startIx) where T : struct
        {
            // Copies Marshal.SizeOf(T) bytes from startIx into unmanaged memory and reads the
            // struct back from there, so arr needs that many bytes after startIx.
            T strct = new T();
            int size = Marshal.SizeOf(strct);
            IntPtr pStr = Marshal.AllocHGlobal(size);
            Marshal.Copy(arr, startIx, pStr, size);
            strct = (T)Marshal.PtrToStructure(pStr, strct.GetType());
            Marshal.FreeHGlobal(pStr);
            return strct;
        }

        internal static T FromBytes<T>(byte[] arr) where T : struct
        {
            return FromBytes<T>(arr, 0);
        }
    }
}
