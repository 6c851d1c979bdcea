/*
 * Managed mirrors of two wincrypt.h structures for P/Invoke: a byte count with a pointer to its
 * data, and key provider details naming a key container and CSP.
 */
using System;
using System.Runtime.InteropServices;

namespace RalriVo.Utils
{
    //
    // Defined in wincrypt.h
    //
    public struct CERT_NAME_BLOB
    {
        public Int32 cbData;
        public IntPtr pbData;
    }

    public struct CRYPT_KEY_PROV_INFO
    {
        /// <summary>
        /// Both names marshal as null-terminated UTF-16 strings.
        /// </summary>
        [MarshalAs(UnmanagedType.LPWStr)]
        public String pwszContainerName;                     // 윈도우키 컨테이너명
        [MarshalAs(UnmanagedType.LPWStr)]
        public String pwszProvName;                     // CSP명
        public UInt32 dwProvType; 
        public UInt32 dwFlags;
        public UInt32 cProvParam;
        public IntPtr rgProvParam;                      // NULL
        public UInt32 dwKeySpec;                        // AT_KEYEXCHANGE, AT_SIGNATURE
    }
}
