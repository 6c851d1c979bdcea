/*
 * Produces random 32-bit integers and fractions from one cryptographic generator shared by all
 * instances; each call fills a fresh four-byte buffer and reinterprets it with BitConverter.
 */
using System;
using System.Security.Cryptography;

namespace RalriVo.DiffieHellman
{
    class StrongNumberProvider
    {
        static private RNGCryptoServiceProvider csp = new RNGCryptoServiceProvider();

        internal UInt32 NextUInt32()
        {
            byte[] rndBytes = new byte[sizeof(UInt32)];
            csp.GetBytes(rndBytes);
            return BitConverter.ToUInt32(rndBytes, 0);
        }

        internal Int32 NextInt()
        {
            byte[] rndBytes = new byte[sizeof(Int32)];
            csp.GetBytes(rndBytes);
            return BitConverter.ToInt32(rndBytes, 0);
        }

        internal Single NextSingle()
        {
            Single val = NextUInt32();
            Single max = UInt32.MaxValue;
            // Both ends are reachable: 0 gives 0.0, and values near the maximum round to the same
            // Single as the divisor, giving 1.0.
            return val / max;
        }

    }

}
