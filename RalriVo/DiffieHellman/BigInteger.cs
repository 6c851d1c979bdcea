using System;

namespace RalriVo.DiffieHellman
{
    /// <summary>
    /// Unsigned whole number of the GMP3 pairing (Diffie-Hellman prime, generator, exponents and
    /// cryptograms). Bytes are big-endian and unsigned, as they travel in the TLV fields; the
    /// arithmetic is done by System.Numerics.BigInteger.
    /// </summary>
    internal class BigInteger : IDisposable
    {
        private System.Numerics.BigInteger _value;

        private BigInteger(System.Numerics.BigInteger value)
        {
            _value = value;
        }

        internal BigInteger(byte[] data)
        {
            // little-endian for System.Numerics, with a trailing zero byte so the sign stays positive
            byte[] le = new byte[data.Length + 1];
            for (int i = 0; i < data.Length; i++) le[i] = data[data.Length - 1 - i];
            _value = new System.Numerics.BigInteger(le);
        }

        internal BigInteger ModPow(BigInteger exp, BigInteger mod)
        {
            return new BigInteger(System.Numerics.BigInteger.ModPow(_value, exp._value, mod._value));
        }

        /// <summary>Big-endian bytes without leading zeros.</summary>
        internal byte[] GetBytes()
        {
            byte[] le = _value.ToByteArray();
            int len = le.Length;
            while (len > 1 && le[len - 1] == 0) len--;
            byte[] be = new byte[len];
            for (int i = 0; i < len; i++) be[i] = le[len - 1 - i];
            return be;
        }

        public static implicit operator BigInteger(int value)
        {
            return new BigInteger(new System.Numerics.BigInteger(value));
        }

        public static bool operator <=(BigInteger a, BigInteger b)
        {
            return a._value <= b._value;
        }

        public static bool operator >=(BigInteger a, BigInteger b)
        {
            return a._value >= b._value;
        }

        public void Dispose()
        {
            _value = System.Numerics.BigInteger.Zero;
        }
    }
}
